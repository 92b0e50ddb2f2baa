namespace clrClassLib {
    unsafe public class recognizer {
        /// <summary>
        /// The argument f is accepted but never stored or used.
        /// </summary>
        public recognizer(string f) { }

        /// <summary>
        /// Recognises the first page of an image file with the tesseract engine (Debian's tesseract-ocr),
        /// one outputChar per character of the words it reads. A word's box is shared out evenly among
        /// its characters; blanks is 1 before the first character of every word but the first.
        /// </summary>
        public static System.Collections.Generic.IEnumerable<outputChar> ocrFirstPage(string fileName) {
            var psi = new System.Diagnostics.ProcessStartInfo("tesseract", "\"" + fileName + "\" stdout tsv") {
                UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
            string tsv;
            using (var p = System.Diagnostics.Process.Start(psi)) {
                p.ErrorDataReceived += (s, e) => { };
                p.BeginErrorReadLine();
                tsv = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                if (p.ExitCode != 0) throw new System.IO.InvalidDataException("tesseract could not read " + fileName);
            }
            var chars = new System.Collections.Generic.List<outputChar>();
            foreach (string line in tsv.Split('\n')) {
                // level page block paragraph line word left top width height confidence text
                string[] f = line.TrimEnd('\r').Split('\t');
                if (f.Length < 12 || f[0] != "5" || f[11].Trim().Length == 0) continue;
                if (f[1] != "1") break;
                int left = int.Parse(f[6]), top = int.Parse(f[7]), width = int.Parse(f[8]), height = int.Parse(f[9]);
                byte confidence = (byte)System.Math.Max(0, System.Math.Min(100, (int)double.Parse(f[10], System.Globalization.CultureInfo.InvariantCulture)));
                string word = f[11].Trim();
                for (int i = 0; i < word.Length; i++) {
                    var found = new EANYCODE_CHAR {
                        unicharId = word[i],
                        left = (short)(left + width * i / word.Length), right = (short)(left + width * (i + 1) / word.Length),
                        top = (short)top, bottom = (short)(top + height),
                        confidence = confidence, blanks = (sbyte)(i == 0 && chars.Count > 0 ? 1 : 0) };
                    chars.Add(new outputChar(&found));
                }
            }
            return chars;
        }
    }
}
