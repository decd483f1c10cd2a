// Stand-in for the Excel COM interop (Microsoft.Office.Interop.Excel): there is no Excel/COM under Mono,
// so these types keep the workbook in memory and hand the real work on to NPOI (HSSF, .xls).
// Only the members that the code calls exist. Optional COM arguments are [Optional] object, as in the
// real interop assembly, so callers may pass Type.Missing or leave them out.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Text;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>
    /// The Excel application. In the real interop this is an interface with a coclass; here it is a class,
    /// so both <c>new Application()</c> and <c>new ApplicationClass()</c> work.
    /// Nothing is ever shown: Visible and DisplayAlerts are plain properties (showing the saved file to the
    /// user is the host's part).
    /// </summary>
    public class Application
    {
        private readonly Workbooks workbooks;

        public Application()
        {
            workbooks = new Workbooks(this);
        }

        /// <summary>Plain property; no window exists.</summary>
        public bool Visible { get; set; }

        /// <summary>Plain property; the stand-in never asks the user anything.</summary>
        public bool DisplayAlerts { get; set; } = true;

        public Workbooks Workbooks
        {
            get { return workbooks; }
        }

        /// <summary>Ends the application: workbooks still open are closed and their changes dropped.</summary>
        public void Quit()
        {
            workbooks.CloseAll();
        }

        /// <summary>
        /// Excel asks the Japanese IME for the reading (furigana). There is no IME here, so only text whose
        /// reading is the text itself is handled: hiragana comes back as katakana, other kana, Latin letters,
        /// digits and symbols unchanged. Text with kanji throws NotSupportedException.
        /// </summary>
        public string GetPhonetic([Optional] object Text)
        {
            string text = Text as string;
            if (text == null)
            {
                return string.Empty;
            }

            var sb = new StringBuilder(text.Length);
            foreach (char ch in text)
            {
                if (ch >= '\u3041' && ch <= '\u3096')
                {
                    sb.Append((char)(ch + 0x60)); // hiragana -> katakana
                }
                else if ((ch >= '\u4E00' && ch <= '\u9FFF') || (ch >= '\u3400' && ch <= '\u4DBF')
                         || (ch >= '\uF900' && ch <= '\uFAFF') || ch == '\u3005')
                {
                    throw new NotSupportedException(
                        "GetPhonetic: the reading of kanji needs the Japanese IME, which this Excel stand-in does not have.");
                }
                else
                {
                    sb.Append(ch);
                }
            }
            return sb.ToString();
        }
    }

    /// <summary>The coclass name of the real interop; same thing as <see cref="Application"/>.</summary>
    public class ApplicationClass : Application
    {
    }

    /// <summary>The open workbooks of one <see cref="Application"/>.</summary>
    public class Workbooks
    {
        private readonly Application application;
        private readonly List<Workbook> open = new List<Workbook>();

        internal Workbooks(Application application)
        {
            this.application = application;
        }

        /// <summary>
        /// Reads the .xls file at <paramref name="Filename"/> into memory (the file is not kept open or
        /// locked). Only ReadOnly is looked at among the other arguments: when it is true, Save throws.
        /// UpdateLinks, Format, passwords, Origin, Delimiter, Editable, Notify, Converter and AddToMru have no
        /// meaning here and are ignored.
        /// </summary>
        public Workbook Open(string Filename, [Optional] object UpdateLinks, [Optional] object ReadOnly,
            [Optional] object Format, [Optional] object Password, [Optional] object WriteResPassword,
            [Optional] object IgnoreReadOnlyRecommended, [Optional] object Origin, [Optional] object Delimiter,
            [Optional] object Editable, [Optional] object Notify, [Optional] object Converter,
            [Optional] object AddToMru)
        {
            bool readOnly = ReadOnly is bool && (bool)ReadOnly;
            var book = new Workbook(application, this, Filename, readOnly);
            open.Add(book);
            return book;
        }

        internal void Remove(Workbook book)
        {
            open.Remove(book);
        }

        internal void CloseAll()
        {
            foreach (Workbook book in open.ToArray())
            {
                book.Close(false);
            }
        }
    }
}
