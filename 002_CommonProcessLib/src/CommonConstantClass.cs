/*
 * Shared constants and static helpers for the rest of the program. The constants cover category
 * codes, tax and rounding codes, combo box blank entries, output folder paths, ja-JP and en-US
 * cultures, application mode strings and a form colour. The helpers check text against Shift-JIS,
 * build full-width number strings, apply the 端数処理 rounding modes, convert characters and kana
 * width, read phonetic text through Excel, search files by regex, swap company-name abbreviations,
 * double-buffer a grid, work out a two-digit year, cut strings by Shift-JIS bytes and count
 * business days from a calendar list. Every field and method is static and none of the fields is
 * readonly, so changing switchingMonthStart or switchingMonthEnd anywhere changes every later
 * getTargetDateYear and getNowYear result.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Text.RegularExpressions;
using System.IO;
using Excel = Microsoft.Office.Interop.Excel;
using static CommonClassLib.Globals.Accessor;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals.Accessor.Db;

namespace CommonProcessLib
{

    public class CommonConstantClass
    {
        #region 区分コード

        /// <summary>
        /// The 区分コード_ numbers are plain public ints, not constants, so an assignment anywhere
        /// changes them for every later reader.
        /// </summary>
        public static int 区分コード_税区分 = 1;

        public static int 区分コード_単位 = 2;

        public static int 区分コード_端数処理 = 3;

        public static int 区分コード_課税方法 = 4;

        public static int 区分コード_回収種別 = 5;

        public static int 区分コード_敬称 = 15;

        public static int 区分コード_顧客区分 = 18;

        #endregion

        #region 定数

        /// <summary>
        /// 非課税コード
        /// </summary>
        public static int 非課税コード = 3;

        /// <summary>
        /// 内税コード
        /// </summary>
        public static int 税込コード = 2;

        /// <summary>
        /// 外税コード
        /// </summary>
        public static int 税抜コード = 1;

        /// <summary>
        /// コンボボックス空白値
        /// </summary>
        public static string _BlankCode = "-1";

        /// <summary>
        /// コンボボックス空白名称
        /// </summary>
        public static string _BlankName = "(空白)";

        /// <summary>
        /// 入出庫伝票コード
        /// </summary>
        public static string _PrivateVoucherCode = "1";

        #endregion

        /// <summary>
        /// 端数処理
        /// <para name="from">2012-12-04</para>
        /// </summary>
        public enum 端数処理 : int {
            /// <summary>
            /// getFraction switches on these values. Any other int matches no case and comes back
            /// as 0.
            /// </summary>
            四捨五入 = 1,
            切り捨て = 2,
            切り上げ = 3,
        }

        #region Enumeration
        /// <summary>
        /// 通貨
        /// <para name="from">2012-04-29</para>
        /// </summary>
        public enum CurrencyFlag : int {
            円 = 0,
            ドル = 1,
        }


        /// <summary>
        /// 課税
        /// <para name="from">2017-10-30</para>
        /// </summary>
        public enum 課税方法 : int {
            /// <summary>
            /// These values equal 税抜コード, 税込コード and 非課税コード (1, 2, 3), so the int fields and this
            /// enum can be compared after a cast.
            /// </summary>
            税抜 = 1,
            税込 = 2,
            非課税 = 3,
        }

        /// <summary>
        /// 課税
        /// <para name="from">2012-12-11</para>
        /// </summary>
        public enum 税区分 : int {
            明細ごと = 1,
            伝票ごと = 2,
            締め時一括 = 3,
        }

        /// <summary>
        /// 取引が存在するか
        /// <para name="from">2013-04-16</para>
        /// </summary>
        public enum 取引区分 : int {
            取引無 = 0,
            取引有 = 1,
        }


        public enum 顧客区分 : int {
            試作ネット経由 = 0,
            Web経由 = 1,
            その他 = 2,
        }
        #endregion

        //納品書用出力フォルダ
        public static string LOCAL_DIRECTORY_SLIP_PATH = "\\OutPutDir\\納品書一覧\\";

        //顧客請求書用出力フォルダ
        public static string LOCAL_DIRECTORY_BILL_PATH = "\\OutPutDir\\請求書一覧\\";

        /// <summary>
        /// 対象年度判定において、切り替わる年月(開始)
        /// </summary>
        public static int switchingMonthStart = 1;

        /// <summary>
        /// 対象年度判定において、切り替わる年月(終了)
        /// </summary>
        public static int switchingMonthEnd = 6;

        /// <summary>
        /// 日本語表記用カルチャー情報
        /// </summary>
        public static System.Globalization.CultureInfo EnCultureInfo = new System.Globalization.CultureInfo("ja-JP");

        /// <summary>
        /// 米ドル表記用カルチャー情報
        /// </summary>
        public static System.Globalization.CultureInfo DolCultureInfo = new System.Globalization.CultureInfo("en-US");

        /// <summary>
        /// アプリケーションモードCM
        /// </summary>
        public static string APP_MODE_CM = "CM";

        /// <summary>
        /// アプリケーションモードCE
        /// </summary>
        public static string APP_MODE_CE = "CE";

        /// <summary>
        /// CM生産管理フォーム色
        /// </summary>
        public static Color CM_FORM_COLOR = System.Drawing.Color.Pink;

        #region Function

        /// <summary>
        /// SJISで表せない文字を含む文字列をはじく
        /// </summary>
        /// <returns></returns>
        public static bool CheckCode(string targetStr, string targetTitle)
        {
            // Returns true only when the text survives the Shift-JIS round trip. On false it also
            // shows a modal error box itself, so callers need only stop processing.
            bool ret = false;

            // 文字列をSJISコードに変更し再び文字列に戻す
            byte[] b1 = System.Text.Encoding.GetEncoding(932).GetBytes(targetStr);
            // Characters that code page 932 cannot encode are replaced during GetBytes, so they do
            // not come back as the same characters here.
            string roundTripped = System.Text.Encoding.GetEncoding(932).GetString(b1);

            // 同一でなければ
            if (!roundTripped.Equals(targetStr))
            {
                ret = false;
            }
            else
            {
                ret = true;
            }

            if (!ret)
            {

                // targetTitle names the field in the message, so the user sees which input holds
                // the rejected characters.
                string errMessage = targetTitle + "に、登録できない文字列が含まれています。" + Environment.NewLine + "入力した文字列を再確認して下さい。";

                MessageBox.Show(
                               errMessage,
                               Application.ProductName,
                               MessageBoxButtons.OK,
                               MessageBoxIcon.Error,
                               MessageBoxDefaultButton.Button1);
            }

            return ret;

        }


        /// <summary>
        /// 文字列を作る
        /// </summary>
        /// <returns></returns>
        public static string ReplaceComma(double data, string format)
        {

            // Formats with the current thread culture before converting punctuation. Under a
            // culture that uses "," and ".", -1234.5 with "#,0.0" gives "-1,234.5", which the
            // string overload turns into "△1，234．5".
            string ret = data.ToString(format);

            ret = CommonConstantClass.ReplaceComma(ret);

            return ret;
        }


        /// <summary>
        /// 文字列を補正する
        /// </summary>
        /// <returns></returns>
        public static string ReplaceComma(string data)
        {

            string ret = data;

            // Converts ASCII comma, period and hyphen to full-width comma, full-width period and
            // △. No replacement produces a character that a later one looks for, so the order of
            // the three does not matter.
            ret = ret.Replace(",", "，");
            ret = ret.Replace(".", "．");
            ret = ret.Replace("-", "△");

            return ret;
        }


        /// <summary>
        /// 端数処理を行う
        /// <para name="from">2012-12-04</para>
        /// </summary>
        /// <param name="data"></param>
        /// <param name="Fraction"></param>
        /// <returns></returns>
        public static int getFraction(double data, int Fraction) {

            // Fraction must be a 端数処理 value. Any other number leaves returnData at 0, so the
            // method returns 0 rather than throwing.
            double returnData = 0;

            switch (Fraction) {
                //四捨五入
                case (int)CommonConstantClass.端数処理.四捨五入:

                    // AwayFromZero sends midpoints outward: 2.5 → 3 and -2.5 → -3. The default
                    // banker's rounding would give 2 for 2.5.
                    returnData = Math.Round(data, MidpointRounding.AwayFromZero);

                    break;

                //切り捨て
                case (int)CommonConstantClass.端数処理.切り捨て:

                    // Floor goes toward negative infinity, so 2.7 → 2 but -2.3 → -3.
                    returnData = Math.Floor(data);

                    break;

                //切り上げ
                case (int)CommonConstantClass.端数処理.切り上げ:

                    // Ceiling goes toward positive infinity, so 2.1 → 3 and -2.9 → -2.
                    returnData = Math.Ceiling(data);

                    break;

            }

            // The value is already whole after each case, so the cast drops no fraction. The
            // rounded result must lie within int range to keep its value.
            return (int)returnData;

        }

        /// <summary>
        /// コード値を文字列に変換する
        /// <para name="from">2012-12-04</para>
        /// </summary>
        /// <returns></returns>
        public static char getChrW(int code) {

            // Maps a UTF-16 code unit number to its char, for example 65 → 'A'.
            char charW = Microsoft.VisualBasic.Strings.ChrW(code);

            return charW;
        }


        /// <summary>
        /// 文字をコード値に変換する
        /// <para name="from">2012-12-04</para>
        /// </summary>
        /// <returns></returns>
        public static int getASSCIICode(char code) {

            // AscW returns the UTF-16 code unit value, not a Shift-JIS code. For example 'A' → 65,
            // and full-width characters give values above 255.
            int charW = Microsoft.VisualBasic.Strings.AscW(code);

            return charW;
        }

        /// <summary>
        /// 半角文字列を作る
        /// </summary>
        /// <returns></returns>
        public static string getNarrowString(string text) {

            // Narrow turns full-width letters, digits and katakana into half-width. Katakana first
            // turns hiragana into katakana, so "あい" becomes half-width "ｱｲ". The ja-JP LCID is
            // passed because both conversions need a Japanese locale.
            string format = Microsoft.VisualBasic.Strings.StrConv(text, Microsoft.VisualBasic.VbStrConv.Narrow | Microsoft.VisualBasic.VbStrConv.Katakana, CommonConstantClass.EnCultureInfo.LCID);

            return format;

        }

        /// <summary>
        /// 文字列からよみを抽出する
        /// </summary>
        /// <returns></returns>
        public static string getPhonetic(string text) {

            // Starts an Excel instance for each call and quits it once the reading is taken.
            Excel.Application xlApp = new Excel.ApplicationClass();

            string readData = text;
            string transData = string.Empty;


            // Excel's GetPhonetic returns the Japanese reading that Excel derives for the text.
            // The result is stored before Quit closes the instance.
            transData = xlApp.GetPhonetic(readData);
            xlApp.Quit();

            return transData;

        }

        /// <summary>
        /// 指定したディレクトリにあるファイルを対象にして、指定した正規表現にマッチするものを返す
        /// </summary>
        /// <param name="dirPath">対象となるディレクトリ（サブディレクトリは含まない）</param>
        /// <param name="pattern">判定する正規表現</param>
        /// <param name="fileWildcards">ファイルを特定するワイルドカード</param>
        /// <param name="ignoreCase">大文字小文字を無視するか</param>
        /// <returns>マッチしたファイル絶対パスの配列</returns>
        public static string[] Grep(string dirPath, string pattern, string fileWildcards, bool ignoreCase)
        {
            // Gathers the full path of each matching file. If no file matches, the result is an
            // empty array.
            System.Collections.ArrayList resultList = new System.Collections.ArrayList();

            //正規表現のオプションを設定する
            System.Text.RegularExpressions.RegexOptions ro =
                System.Text.RegularExpressions.RegexOptions.None;
            // IgnoreCase is the only option that can be added. Without it, matching is
            // case-sensitive.
            if (ignoreCase)
            {
                ro |= System.Text.RegularExpressions.RegexOptions.IgnoreCase;
            }
            //正規表現
            System.Text.RegularExpressions.Regex r =
                new System.Text.RegularExpressions.Regex(pattern, ro);

            // Only the top directory is searched, because GetFiles with a wildcard does not
            // recurse. If the directory does not exist, GetFiles throws.
            System.IO.DirectoryInfo di = new System.IO.DirectoryInfo(dirPath);
            //対象となるファイルを取得する
            System.IO.FileInfo[] finfs = di.GetFiles(fileWildcards);
            foreach (System.IO.FileInfo finf in finfs)
            {
                //ファイルの内容を読み込んで調べる
                if (ContainTextInFile(finf.FullName, r))
                {
                    resultList.Add(finf.FullName);
                }
            }

            // ToArray(typeof(string)) builds a typed string[], which makes the cast valid.
            return (string[])resultList.ToArray(typeof(string));
        }

        /// <summary>
        /// ファイルの内容が正規表現にマッチするか調べる
        /// </summary>
        /// <param name="filePath">調べるファイルのパス</param>
        /// <param name="reg">正規表現オブジェクト</param>
        /// <returns>マッチすればTrue</returns>
        private static bool ContainTextInFile(string filePath, System.Text.RegularExpressions.Regex reg)
        {
            // Matches against the whole file content at once rather than line by line, so a
            // pattern can span line breaks.
            System.IO.StreamReader sr = null;
            string text = "";
            try
            {
                //文字コードを取得するために、第3引数にtrueを指定する。
                sr = new System.IO.StreamReader(filePath,
                    System.Text.Encoding.Default, true);
                // With detection on, a byte order mark in the file overrides Encoding.Default.
                // Files without one are read in the system default code page.
                text = sr.ReadToEnd();
            }
            finally
            {
                if (sr != null)
                {
                    // Close also runs when reading throws. The exception still reaches Grep and
                    // ends the whole search.
                    sr.Close();
                }
            }

            return reg.IsMatch(text);
        }

        /// <summary>
        /// 会社名略の文字換え「㈲、㈱」→「株式会社、有限会社」
        /// </summary>
        /// <param name="Company"></param>
        /// <returns></returns>
        public static string changeCompanyAcronym(string Company)
        {
            string company = Company;

            // Replaces every occurrence, not only one at the start. changeAbbreviation performs
            // the reverse mapping.
            company = company.Replace("㈱", "株式会社");
            company = company.Replace("㈲", "有限会社");

            return company;
        }

        /// <summary>
        /// 会社名略の文字換え「有限会社、株式会社」→「㈲、㈱」
        /// </summary>
        /// <param name="Company"></param>
        /// <returns></returns>
        public static string changeAbbreviation(string Company)
        {
            string company = Company;

            // Shortens each full 株式会社 or 有限会社 to its single enclosed character, undoing
            // changeCompanyAcronym.
            company = company.Replace("株式会社", "㈱");
            company = company.Replace("有限会社", "㈲");

            return company;
        }

        /// <summary>
        /// データグリッドのちらつきをなくす
        /// </summary>
        /// <param name="dgv"></param>
        public static void setPrettyDataGridView(DataGridView dgv) {

            Type type = typeof(DataGridView);
            // DoubleBuffered is a protected Control property, so it is reached through reflection
            // with NonPublic | Instance. Turning it on makes the grid paint off-screen first,
            // which stops the flicker while it redraws.
            System.Reflection.PropertyInfo pi = type.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
            pi.SetValue(dgv, true, null);
        }

       #endregion

        /// <summary>
        /// 対象年度を取得する
        /// </summary>
        /// <param name="targetDate">調べたい日付</param>
        public static int getTargetDateYear(DateTime targetDate)
        {
            // Treats months from switchingMonthStart up to but not including switchingMonthEnd as
            // part of the previous year. With the defaults 1 and 6, 2024-03-10 gives 23 and
            // 2024-06-01 gives 24. For a year ending in 00, January to May gives -1, not 99.
            int returnDate = 0;

            int SearchYear = 0;
            int SearchMonth = 0;

            //対象年月の取得
            SearchYear = int.Parse(targetDate.ToString("%y"));
            SearchMonth = targetDate.Month;

            if ((SearchMonth >= CommonConstantClass.switchingMonthStart) && (SearchMonth < CommonConstantClass.switchingMonthEnd))
            {
                //対象期間と一致した場合、対象年度を１年引いてあげる
                SearchYear = SearchYear - 1;
            }

            returnDate = SearchYear;

            return returnDate;
        }
        /// <summary>
        /// Applies the same switching-month rule to the local current date. In April 2025 it
        /// returns 24.
        /// </summary>
        public static int getNowYear()
        {
            int returnDate = 0;

            int SearchYear = 0;
            int SearchMonth = 0;

            //対象年月の取得
            DateTime today = System.DateTime.Now;
            SearchYear = int.Parse(today.ToString("%y"));
            SearchMonth = System.DateTime.Now.Month;

            if ((SearchMonth >= CommonConstantClass.switchingMonthStart) && (SearchMonth < CommonConstantClass.switchingMonthEnd))
            {
                //対象期間と一致した場合、対象年度を１年引いてあげる
                SearchYear = SearchYear - 1;
            }

            returnDate = SearchYear;

            return returnDate;
        }

        /// <summary>
        /// バイト単位で、文字列を切りたい
        /// </summary>
        /// <returns></returns>
        public static string LeftB(string value, int length)
        {
            // Pads with spaces to length characters, encodes as Shift-JIS and decodes only the
            // first length bytes. Each character takes at least one byte, so the padding always
            // leaves enough bytes. For example, ("漢字", 5) pads to "漢字   " (7 bytes) and returns
            // "漢字 ".
            Byte[] strBytes;

            // Shift-JIS で Byte配列に変換
            System.Text.Encoding sjisEnc = System.Text.Encoding.GetEncoding("Shift_JIS");
            strBytes = sjisEnc.GetBytes(value.PadRight(length)); // 足りない場合は半角スペースで埋める為のPadRight
            return sjisEnc.GetString(strBytes, 0, length); // 0から指定した長さまで返却
        }

        public static int GetBusinessdayLeave(List<カレンダーTableDataSetType> datas, DateTime Checkdate)
        {
            // Treats each entry of datas as one day and index differences as day counts. This
            // holds when datas lists consecutive dates in ascending order.
            DateTime today = DateTime.Now.Date;
            int plus = 0;
            int todayIndex = 0;
            int checkIndex = 0;
            int count = datas.Count;
            int returnDate = 0;

            //日数を計算
            for (int i = 0; i <= count - 1; i++)
            {
                // Both dates are found by exact DateTime equality, so Checkdate needs a zero time
                // part. A date that is not found keeps index 0, the first entry. With duplicate
                // dates, the last match wins.
                if (datas[i].日付 == today)
                {
                    todayIndex = i;//当日
                }
                if (datas[i].日付 == Checkdate)
                {
                    checkIndex = i;//指定日
                }

            }
            // A Checkdate that lies before today gives -1.
            if (todayIndex > checkIndex)
            {
                returnDate = -1;

            }
            else
            {
                if (todayIndex < checkIndex)
                {
                    // Counts holidays from today up to the day before Checkdate, so today's flag
                    // is included and Checkdate's is not. For example, today at index 2, Checkdate
                    // at 6 and one holiday among indexes 2–5 gives 6 - 2 - 1 = 3.
                    for (int i = todayIndex; i <= checkIndex - 1; i++)
                    {
                        if (datas[i].休日)
                        {
                            plus = plus + 1;
                        }
                    }
                    returnDate = checkIndex - todayIndex - plus;

                }
                else   //当日の場合
                {
                    // When today and Checkdate fall on the same entry, or neither is found and
                    // both indexes stay 0, the result is 0.
                    returnDate = 0;
                }

            }

            return returnDate;
        }
    }
}
