namespace clrClassLib {
    unsafe public class recognizer {
        /// <summary>
        /// The argument f is accepted but never stored or used.
        /// </summary>
        public recognizer(string f) { }

        /// <summary>
        /// Recognises the first page of a TIFF file, one outputChar per recognised character.
        /// The native engine of the first commit cannot load here (see README); the OCR is
        /// written by the add-document issue.
        /// </summary>
        public static System.Collections.Generic.IEnumerable<outputChar> ocrFirstPage(string fileName) {
            throw new System.NotImplementedException("OCR engine not available");
        }
    }
}
