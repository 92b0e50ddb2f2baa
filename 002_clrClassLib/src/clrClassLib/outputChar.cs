/*
 * Copies a native EANYCODE_CHAR's character code, box edges, font, confidence, point size, blanks
 * and formatting into managed int fields, so callers need no pointer afterwards.
 */
namespace clrClassLib {
    unsafe public class outputChar {
        public int char_code;
        public int left;
        public int right;
        public int top;
        public int bottom;
        public int font_index;
        public int confidence;
        public int point_size;
        public int blanks;
        public int formatting;

        /// <summary>
        /// from must be non-null and valid during the call; it is not stored.
        /// </summary>
        public outputChar(EANYCODE_CHAR* from) {
            char_code = from->unicharId;
            left = from->left;
            right = from->right;
            top = from->top;
            bottom = from->bottom;
            font_index = from->font_index;
            confidence = from->confidence;
            point_size = from->point_size;
            blanks = from->blanks;
            formatting = from->formatting;
        }
    }
}
