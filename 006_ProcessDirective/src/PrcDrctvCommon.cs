/*
 * Formats dates as zero-padded year/month/day text and checks masked date input, accepting the
 * all-blank pattern, and showing an error dialog and returning false for text that fails to parse
 * or still contains a blank.
 */
using System;
using System.Windows.Forms;

namespace ProcessDirective {
    public class PrcDrctvCommon {
        /// <summary>
        /// Pads the year to four digits and the month and day to two, so 5 March 2024 becomes
        /// "2024/03/05".
        /// </summary>
        public const string DATETIME_FORMAT = "{0:D4}/{1:D2}/{2:D2}";

        /// <summary>
        /// Format文字列を返します。
        /// </summary>
        /// <param name="date">DateTime</param>
        /// <returns>日付文字列(yyyy/MM/dd)</returns>
        public string getWithoutTimeDate(DateTime date) {
            string str = "";

            str = string.Format(DATETIME_FORMAT, date.Year, date.Month, date.Day);

            return str;
        }

        public bool checkDateTime(string validatingDate) {
            try {
                // 日付のチェック
                if (validatingDate.Equals("    /  /")) {
                    // Only this exact blank pattern counts as an empty date and passes.
                    return true;
                }

                // Blanks are zero-filled before parsing, but the check below still rejects any
                // input that had a blank, so "2024/ 3/ 5" fails even though "2024/03/05 00:00:00"
                // parses.
                string input = validatingDate.Replace(" ", "0") + " 00:00:00";

                // コントロールの入力を日付に変換
                DateTime dTime2;
                bool parseResult = DateTime.TryParse(input, out dTime2);

                // 入力が不正または桁数が足りない場合はエラー
                if (!parseResult || validatingDate.IndexOf(" ") != -1) {
                    string strMessage2 = string.Format("正常な日時ではありません。\n\r正しい日時を入れてください");
                    // The error is reported to the user here, so callers only see false.
                    MessageBox.Show(strMessage2, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);

                    return false;
                }
                return true;
            } catch (Exception e) {
                throw e;
            }
        }
    }
}
