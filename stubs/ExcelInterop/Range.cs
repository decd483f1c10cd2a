// Stand-in for the Excel COM interop (Microsoft.Office.Interop.Excel): there is no Excel/COM under Mono,
// so these types keep the workbook in memory and hand the real work on to NPOI (HSSF, .xls).
using System;
using System.Globalization;
using System.Reflection;
using System.Text.RegularExpressions;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>
    /// A rectangle of cells on one sheet. Values follow Excel's rules:
    /// <list type="bullet">
    /// <item>reading: empty cell → null, number → double, text → string, TRUE/FALSE → bool, error → int
    /// (Excel's CVErr code, e.g. -2146826281 for #DIV/0!); a formula gives its (recalculated) result;
    /// <see cref="Value"/> turns numbers in date-formatted cells into DateTime, <see cref="Value2"/> does not.
    /// Several cells → object[,] numbered from 1.</item>
    /// <item>writing: numbers are stored as double, DateTime as a date, bool as TRUE/FALSE, null or "" empties
    /// the cell (its format stays). Text is taken the way Excel takes typed input (unless the cell is
    /// formatted as Text "@"): "=..." becomes a formula, "'..." stays text without the quote, "TRUE"/"FALSE"
    /// become booleans, numbers such as "1234", "-1,234.5", "¥1,234", "$1,234.56", "(1,234)", "12%", "1E3"
    /// become numbers, and "yyyy/m/d" or "yyyy-m-d" (optionally with " h:mm[:ss]") becomes a date; a cell
    /// in the General format then gets the format Excel would give it (#,##0, currency, 0%, date, ...).
    /// Anything else, including full-width digits, stays text. An object[,] fills the range from its top
    /// left; a one-row or one-column array is repeated, and cells beyond the array get #N/A.</item>
    /// </list>
    /// </summary>
    public class Range
    {
        private const int ErrorBase = unchecked((int)0x800A0000) + 2000; // + NPOI error code = Excel CVErr

        private readonly Worksheet sheet;
        private readonly int firstRow, firstColumn, lastRow, lastColumn; // 0-based, inclusive

        internal Range(Worksheet sheet, int firstRow, int firstColumn, int lastRow, int lastColumn)
        {
            this.sheet = sheet;
            this.firstRow = firstRow;
            this.firstColumn = firstColumn;
            this.lastRow = lastRow;
            this.lastColumn = lastColumn;
        }

        /// <summary>
        /// The cell at RowIndex, ColumnIndex (from 1) counted from the top left of this range, as a Range
        /// (typed object, as in the real interop). ColumnIndex may also be column letters ("C").
        /// </summary>
        public object this[object RowIndex, object ColumnIndex]
        {
            get
            {
                int row = firstRow + ToNumber(RowIndex, "RowIndex") - 1;
                int column = firstColumn + ToColumnNumber(ColumnIndex) - 1;
                var version = sheet.Book.Npoi.SpreadsheetVersion;
                if (row < 0 || row > version.LastRowIndex || column < 0 || column > version.LastColumnIndex)
                {
                    throw new ArgumentOutOfRangeException("RowIndex",
                        "Cells[" + RowIndex + ", " + ColumnIndex + "] lies outside the sheet.");
                }
                return new Range(sheet, row, column, row, column);
            }
        }

        /// <summary>The value(s); numbers in date-formatted cells come back as DateTime.</summary>
        public object Value
        {
            get { return Read(false); }
            set { Write(value); }
        }

        /// <summary>The value(s); dates come back as the serial number (double).</summary>
        public object Value2
        {
            get { return Read(true); }
            set { Write(value); }
        }

        /// <summary>
        /// The text as displayed (NPOI's DataFormatter, current culture; Excel's built-in short date formats
        /// follow the culture's short date pattern, as Excel follows Windows'). Several cells: their text
        /// when they all show the same, else null. Column width is not looked at (no "####").
        /// </summary>
        public object Text
        {
            get
            {
                string text = TextOf(firstRow, firstColumn);
                for (int r = firstRow; r <= lastRow; r++)
                {
                    for (int c = firstColumn; c <= lastColumn; c++)
                    {
                        if ((r != firstRow || c != firstColumn) && TextOf(r, c) != text)
                        {
                            return null;
                        }
                    }
                }
                return text;
            }
        }

        public Borders Borders
        {
            get { return new Borders(this); }
        }

        public Interior Interior
        {
            get { return new Interior(this); }
        }

        // ---- shared with RangeIndexer, Borders and Interior ----

        internal Worksheet Sheet { get { return sheet; } }
        internal int FirstRow { get { return firstRow; } }
        internal int FirstColumn { get { return firstColumn; } }
        internal int LastRow { get { return lastRow; } }
        internal int LastColumn { get { return lastColumn; } }

        /// <summary>The cell, made if missing; a new cell takes the row's or the column's format, as in Excel.</summary>
        internal ICell GetOrCreateCell(int row, int column)
        {
            ISheet s = sheet.Npoi;
            IRow r = s.GetRow(row) ?? s.CreateRow(row);
            ICell cell = r.GetCell(column);
            if (cell == null)
            {
                cell = r.CreateCell(column);
                ICellStyle inherited = r.RowStyle ?? s.GetColumnStyle(column);
                if (inherited != null)
                {
                    cell.CellStyle = inherited;
                }
            }
            return cell;
        }

        private static readonly Regex A1Pattern = new Regex(@"^\$?([A-Za-z]{1,3})\$?([0-9]{1,7})$");

        /// <summary>"C3", "$C$3" or "B9:J11" → 0-based rectangle.</summary>
        internal static CellRangeAddress ParseA1(string text, string argument)
        {
            string[] parts = text.Trim().Split(':');
            if (parts.Length > 2)
            {
                throw new ArgumentException("Not an A1 reference: \"" + text + "\".", argument);
            }
            int[] rows = new int[parts.Length];
            int[] columns = new int[parts.Length];
            for (int i = 0; i < parts.Length; i++)
            {
                Match m = A1Pattern.Match(parts[i]);
                if (!m.Success)
                {
                    throw new ArgumentException("Not an A1 reference: \"" + text + "\".", argument);
                }
                columns[i] = CellReference.ConvertColStringToIndex(m.Groups[1].Value.ToUpperInvariant());
                rows[i] = int.Parse(m.Groups[2].Value, CultureInfo.InvariantCulture) - 1;
                if (rows[i] < 0 || rows[i] > 65535 || columns[i] > 255)
                {
                    throw new ArgumentException("\"" + text + "\" lies outside an .xls sheet.", argument);
                }
            }
            int last = parts.Length - 1;
            return new CellRangeAddress(Math.Min(rows[0], rows[last]), Math.Max(rows[0], rows[last]),
                Math.Min(columns[0], columns[last]), Math.Max(columns[0], columns[last]));
        }

        // ---- reading ----

        private object Read(bool asValue2)
        {
            if (firstRow == lastRow && firstColumn == lastColumn)
            {
                return ReadCell(firstRow, firstColumn, asValue2);
            }
            var values = (object[,])Array.CreateInstance(typeof(object),
                new[] { lastRow - firstRow + 1, lastColumn - firstColumn + 1 }, new[] { 1, 1 });
            for (int r = firstRow; r <= lastRow; r++)
            {
                for (int c = firstColumn; c <= lastColumn; c++)
                {
                    values[r - firstRow + 1, c - firstColumn + 1] = ReadCell(r, c, asValue2);
                }
            }
            return values;
        }

        private ICell FindCell(int row, int column)
        {
            IRow r = sheet.Npoi.GetRow(row);
            return r == null ? null : r.GetCell(column);
        }

        private object ReadCell(int row, int column, bool asValue2)
        {
            ICell cell = FindCell(row, column);
            if (cell == null)
            {
                return null;
            }

            CellType type = cell.CellType;
            double number = 0;
            string text = null;
            bool flag = false;
            int error = 0;
            if (type == CellType.Formula)
            {
                CellValue result = null;
                try
                {
                    result = sheet.Book.Evaluator.Evaluate(cell);
                }
                catch (Exception)
                {
                    // NPOI lacks the function (or similar): fall back on the result stored in the file.
                }
                if (result != null)
                {
                    type = result.CellType;
                    number = result.NumberValue;
                    text = result.StringValue;
                    flag = result.BooleanValue;
                    error = result.ErrorValue;
                }
                else
                {
                    type = cell.CachedFormulaResultType;
                    if (type == CellType.Numeric) number = cell.NumericCellValue;
                    else if (type == CellType.String) text = cell.StringCellValue;
                    else if (type == CellType.Boolean) flag = cell.BooleanCellValue;
                    else if (type == CellType.Error) error = cell.ErrorCellValue;
                }
            }
            else if (type == CellType.Numeric) number = cell.NumericCellValue;
            else if (type == CellType.String) text = cell.StringCellValue;
            else if (type == CellType.Boolean) flag = cell.BooleanCellValue;
            else if (type == CellType.Error) error = cell.ErrorCellValue;

            switch (type)
            {
                case CellType.Numeric:
                    if (!asValue2 && IsDate(cell.CellStyle, number))
                    {
                        // What COM hands over for a date: an OLE date, which is Excel's 1900 serial.
                        return DateTime.FromOADate(sheet.Book.Npoi.IsDate1904() ? number + 1462 : number);
                    }
                    return number;
                case CellType.String:
                    return text;
                case CellType.Boolean:
                    return flag;
                case CellType.Error:
                    return ErrorBase + error;
                default:
                    return null;
            }
        }

        private static bool IsDate(ICellStyle style, double number)
        {
            return DateUtil.IsADateFormat(style.DataFormat, style.GetDataFormatString())
                && DateUtil.IsValidExcelDate(number);
        }

        private string TextOf(int row, int column)
        {
            ICell cell = FindCell(row, column);
            if (cell == null)
            {
                return string.Empty;
            }
            short format = cell.CellStyle.DataFormat;
            if (format == 14 || format == 22)
            {
                // Built-in "short date" (and "short date + time"): Excel shows these with the system's short
                // date pattern, e.g. 2024/03/01 on Japanese Windows, not as the stored "m/d/yy".
                object value = ReadCell(row, column, true);
                if (value is double && DateUtil.IsValidExcelDate((double)value))
                {
                    DateTime date = DateTime.FromOADate(sheet.Book.Npoi.IsDate1904() ? (double)value + 1462 : (double)value);
                    string pattern = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern + (format == 22 ? " H:mm" : "");
                    return date.ToString(pattern, CultureInfo.CurrentCulture);
                }
            }
            try
            {
                return sheet.Book.Formatter.FormatCellValue(cell, sheet.Book.Evaluator);
            }
            catch (Exception)
            {
                return sheet.Book.Formatter.FormatCellValue(cell); // stored formula result
            }
        }

        // ---- writing ----

        private void Write(object value)
        {
            Array array = value as Array;
            if (array != null)
            {
                WriteArray(array);
            }
            else
            {
                for (int r = firstRow; r <= lastRow; r++)
                {
                    for (int c = firstColumn; c <= lastColumn; c++)
                    {
                        WriteCell(GetOrCreateCell(r, c), value);
                    }
                }
            }
            sheet.Book.CellsChanged();
        }

        private void WriteArray(Array array)
        {
            if (array.Rank > 2)
            {
                throw new ArgumentException("Range.Value: only one- and two-dimensional arrays can be stored.");
            }
            bool oneRow = array.Rank == 1;
            int rows = oneRow ? 1 : array.GetLength(0);
            int columns = oneRow ? array.GetLength(0) : array.GetLength(1);
            int rowBase = oneRow ? 0 : array.GetLowerBound(0);
            int columnBase = array.GetLowerBound(oneRow ? 0 : 1);

            for (int r = 0; r <= lastRow - firstRow; r++)
            {
                for (int c = 0; c <= lastColumn - firstColumn; c++)
                {
                    ICell cell = GetOrCreateCell(firstRow + r, firstColumn + c);
                    int ar = rows == 1 ? 0 : r;
                    int ac = columns == 1 ? 0 : c;
                    if (ar >= rows || ac >= columns)
                    {
                        ClearFormula(cell);
                        cell.SetCellErrorValue(FormulaError.NA.Code);
                    }
                    else
                    {
                        WriteCell(cell, oneRow ? array.GetValue(columnBase + ac) : array.GetValue(rowBase + ar, columnBase + ac));
                    }
                }
            }
        }

        private void WriteCell(ICell cell, object value)
        {
            ClearFormula(cell);
            if (value == null || value is Missing || value is DBNull)
            {
                cell.SetBlank();
                return;
            }
            string text = value as string;
            if (text == null && value is char)
            {
                text = value.ToString();
            }
            if (text != null)
            {
                WriteText(cell, text);
            }
            else if (value is bool)
            {
                cell.SetCellValue((bool)value);
            }
            else if (value is DateTime)
            {
                DateTime date = (DateTime)value;
                cell.SetCellValue(date);
                SetFormatIfGeneral(cell, date.TimeOfDay == TimeSpan.Zero ? (short)14 : (short)22);
            }
            else if (value is Enum || value is byte || value is sbyte || value is short || value is ushort
                     || value is int || value is uint || value is long || value is ulong
                     || value is float || value is double || value is decimal)
            {
                cell.SetCellValue(Convert.ToDouble(value, CultureInfo.InvariantCulture));
            }
            else
            {
                throw new ArgumentException("Range.Value: a " + value.GetType().FullName + " cannot be stored in a cell.");
            }
        }

        private static void ClearFormula(ICell cell)
        {
            if (cell.IsPartOfArrayFormulaGroup)
            {
                throw new InvalidOperationException("Cannot change part of an array formula ("
                    + new CellReference(cell).FormatAsString() + ").");
            }
            if (cell.CellType == CellType.Formula)
            {
                cell.SetBlank(); // otherwise NPOI would only replace the formula's stored result
            }
        }

        private static readonly Regex NumberPattern = new Regex(
            @"^(?<sign>[-+])?(?<currency>[$\\\u00A5\uFFE5])?(?<sign2>[-+])?" +
            @"(?<int>[0-9]{1,3}(?:,[0-9]{3})+|[0-9]*)(?<fraction>\.[0-9]*)?(?<exponent>[eE][-+]?[0-9]+)?(?<percent>%)?$");

        private static readonly Regex DatePattern = new Regex(
            @"^(?<y>[0-9]{4})(?<sep>[/-])(?<m>[0-9]{1,2})\k<sep>(?<d>[0-9]{1,2})" +
            @"(?:\s+(?<h>[0-9]{1,2}):(?<mi>[0-9]{1,2})(?::(?<s>[0-9]{1,2}))?)?$");

        /// <summary>Stores text the way Excel takes it when typed (see the class summary).</summary>
        private void WriteText(ICell cell, string text)
        {
            if (text.Length == 0)
            {
                cell.SetBlank();
                return;
            }
            if (cell.CellStyle.DataFormat == 49 || cell.CellStyle.GetDataFormatString() == "@")
            {
                cell.SetCellValue(text); // Text format: kept as typed
                return;
            }
            if (text[0] == '=' && text.Length > 1)
            {
                cell.SetCellFormula(text.Substring(1)); // a formula NPOI cannot parse throws, as Excel refuses it
                return;
            }
            if (text[0] == '\'')
            {
                cell.SetCellValue(text.Substring(1));
                return;
            }

            string t = text.Trim(' ');
            if (string.Equals(t, "TRUE", StringComparison.OrdinalIgnoreCase)
                || string.Equals(t, "FALSE", StringComparison.OrdinalIgnoreCase))
            {
                cell.SetCellValue(t.Length == 4);
                return;
            }

            double number;
            string format;
            if (TryParseNumber(t, out number, out format))
            {
                cell.SetCellValue(number);
                if (format != null)
                {
                    SetFormatIfGeneral(cell, sheet.Book.Npoi.CreateDataFormat().GetFormat(format));
                }
                return;
            }

            Match m = DatePattern.Match(t);
            if (m.Success)
            {
                bool hasTime = m.Groups["h"].Success;
                try
                {
                    var date = new DateTime(Num(m, "y"), Num(m, "m"), Num(m, "d"),
                        hasTime ? Num(m, "h") : 0, hasTime ? Num(m, "mi") : 0, m.Groups["s"].Success ? Num(m, "s") : 0);
                    cell.SetCellValue(date);
                    SetFormatIfGeneral(cell, hasTime ? (short)22 : (short)14);
                    return;
                }
                catch (ArgumentOutOfRangeException)
                {
                    // Not a real date (e.g. 2024/13/45): stays text, as in Excel.
                }
            }

            cell.SetCellValue(text);
        }

        private static int Num(Match m, string group)
        {
            return int.Parse(m.Groups[group].Value, CultureInfo.InvariantCulture);
        }

        /// <summary>Number as Excel reads typed text; <paramref name="format"/> is what a General cell then gets.</summary>
        private static bool TryParseNumber(string text, out double number, out string format)
        {
            number = 0;
            format = null;
            bool negative = false;
            if (text.Length > 2 && text[0] == '(' && text[text.Length - 1] == ')')
            {
                negative = true; // accounting style (1,234)
                text = text.Substring(1, text.Length - 2);
            }

            Match m = NumberPattern.Match(text);
            if (!m.Success)
            {
                return false;
            }
            string integer = m.Groups["int"].Value;
            string fraction = m.Groups["fraction"].Value;
            if (integer.Length == 0 && fraction.Length < 2)
            {
                return false; // no digit at all
            }
            bool sign1 = m.Groups["sign"].Success, sign2 = m.Groups["sign2"].Success;
            bool currency = m.Groups["currency"].Success, percent = m.Groups["percent"].Success;
            bool exponent = m.Groups["exponent"].Success;
            if ((sign1 && sign2) || (sign2 && !currency) || (negative && (sign1 || sign2)) || (currency && (percent || exponent)))
            {
                return false;
            }
            string sign = sign1 ? m.Groups["sign"].Value : sign2 ? m.Groups["sign2"].Value : "+";

            if (!double.TryParse(integer.Replace(",", "") + fraction + m.Groups["exponent"].Value,
                    NumberStyles.AllowDecimalPoint | NumberStyles.AllowExponent, CultureInfo.InvariantCulture, out number))
            {
                return false;
            }
            if (sign == "-" || negative) number = -number;
            if (percent) number /= 100;

            string decimals = fraction.Length > 1 ? ".00" : "";
            if (percent)
            {
                format = "0" + decimals + "%";
            }
            else if (currency)
            {
                string symbol = m.Groups["currency"].Value;
                format = "\"" + symbol + "\"#,##0" + decimals + ";-\"" + symbol + "\"#,##0" + decimals;
            }
            else if (exponent)
            {
                format = "0.00E+00";
            }
            else if (integer.IndexOf(',') >= 0)
            {
                format = "#,##0" + decimals;
            }
            return true;
        }

        private void SetFormatIfGeneral(ICell cell, short format)
        {
            ICellStyle style = cell.CellStyle;
            if (style.DataFormat != 0)
            {
                return; // the cell already has a number format: Excel keeps it
            }
            cell.CellStyle = sheet.Book.DeriveStyle(style, "format=" + format, s => s.DataFormat = format);
        }

        private static int ToNumber(object index, string argument)
        {
            if (index is int || index is short || index is long || index is double || index is float
                || index is decimal || index is byte)
            {
                return Convert.ToInt32(index, CultureInfo.InvariantCulture);
            }
            throw new ArgumentException("Cells[...]: " + argument + " must be a number.", argument);
        }

        private static int ToColumnNumber(object index)
        {
            string letters = index as string;
            if (letters != null && Regex.IsMatch(letters, "^[A-Za-z]{1,3}$"))
            {
                return CellReference.ConvertColStringToIndex(letters.ToUpperInvariant()) + 1;
            }
            return ToNumber(index, "ColumnIndex");
        }
    }
}
