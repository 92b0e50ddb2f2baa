namespace clrClassLib {
    /// <summary>
    /// One recognised character as the OCR engine reports it; outputChar copies it.
    /// </summary>
    public struct EANYCODE_CHAR {
        public ushort unicharId;
        public short left;
        public short right;
        public short top;
        public short bottom;
        public short font_index;
        public byte confidence;
        public byte point_size;
        public sbyte blanks;
        public byte formatting;
    }
}
