/*
 * Builds CSV text in memory cell by cell and writes it to a file. AddCell appends a value,
 * preceded by CellSeparator unless it is the first in its row, and wraps it in StringBoundary when
 * it contains the separator or the boundary. AddRow ends a row with LineWrap. Save closes any
 * unfinished row, then writes the whole buffer with the given encoding.
 */
using System;
using System.Text;
using System.IO;

namespace eMuleMetViewer
{
    class CsvExporter
    {
        #region Variablen
        public string LineWrap = "\r\n";
        public string CellSeparator = ";";
        public string StringBoundary = "\"";
        /// <summary>
        /// True until a cell of the current row is written; it decides whether AddCell must put the
        /// separator first.
        /// </summary>
        bool privIsFirstCell = true;
        /// <summary>
        /// False once a cell has been written since the last AddRow; Save uses it to end an open
        /// row.
        /// </summary>
        bool privIsNewRow = true;
        StringBuilder privData = new StringBuilder();
        #endregion

        #region öffentliche Methoden
        public void AddRow() {
            privData.Append(LineWrap);
            privIsFirstCell = true;
            privIsNewRow = true;		// Flag auf true setzen
        }

        public void AddCell(string sData) {
            if (sData == null) sData = "";
            privIsNewRow = false;	// gehört noch zur aktuellen Zeile
            if (privIsFirstCell)
                privIsFirstCell = false;
            else
                privData.Append(this.CellSeparator);
            bool EnclosedText = false;
            // Prüfen, ob der Text das Trennzeichen enthält
            if (IndexOfString(sData, this.CellSeparator, 0) > -1)
                EnclosedText = true;
            // Prüfen, ob der Text Stringbegrenzer enthält
            if (IndexOfString(sData, this.StringBoundary, 0) > -1) {
                // Doubles each boundary so the value can be quoted: with the default quote, a"b
                // becomes a""b and is written as "a""b".
                sData = sData.Replace(this.StringBoundary, this.StringBoundary + this.StringBoundary);
                EnclosedText = true;
            }
            if (EnclosedText) {
                privData.Append(this.StringBoundary);
                privData.Append(sData);
                privData.Append(this.StringBoundary);
            }
            else
                privData.Append(sData);
        }

        public void Clear() {
            privData.Length = 0;
            privIsFirstCell = true;
        }

        public bool Save(string sFileName, System.Text.Encoding eEncoding) {
            if (!privIsNewRow)	// falls noch eine nicht mit AddRow abgeschlosse Zeile vorliegt abschließen
                privData.Append(this.LineWrap);
            try {
                // The false argument overwrites any existing file. Any exception from opening or
                // writing makes Save return false.
                StreamWriter swObj = new StreamWriter(sFileName, false, eEncoding);
                swObj.Write(privData.ToString());
                swObj.Close();
                return true;
            }
            catch {
                return false;
            }
        }
        #endregion

        #region private Methoden
        /// <summary>
        /// Finds each occurrence of the search string's first character from iStart, then compares
        /// the remaining characters. It returns -1 for a null or empty search string, so with such
        /// a separator no cell is quoted. Example: "ab;c" searched for ";" returns 2.
        /// </summary>
        static int IndexOfString(string sText, string sSearch, int iStart) {
            int iTextPtr;
            int i = 0;
            if (sSearch == null)
                return -1;
            if (sSearch == "")
                return -1;
            if (iStart >= sText.Length)
                return -1;
            int pos = sText.IndexOf(sSearch[0], iStart);
            while (pos > -1) {
                iTextPtr = pos + 1;
                i = 1;
                while (i < sSearch.Length) {
                    // The text ends before the search string is complete. Any later candidate
                    // starts further right, so no match is possible.
                    if (iTextPtr >= sText.Length)
                        return -1;
                    if (sText[iTextPtr] != sSearch[i])
                        break;
                    iTextPtr++;
                    i++;
                }
                if (i == sSearch.Length)
                    return pos;
                else
                    pos = sText.IndexOf(sSearch[0], pos + 1);
            }
            return -1;
        }
        #endregion
    }
}
