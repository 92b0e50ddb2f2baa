namespace clrClassLib {
    unsafe public class recognizer {
        /// <summary>
        /// The argument f is accepted but never stored or used.
        /// </summary>
        public recognizer(string f) { }
    }
}
