// Stand-in for the Excel COM interop (Microsoft.Office.Interop.Excel): there is no Excel/COM under Mono,
// so these types keep the workbook in memory and hand the real work on to NPOI (HSSF, .xls).
// Borders and fill are cell-style changes; every cell of the range gets a (shared, cached) derived style.
using System;
using System.Collections.Generic;
using System.Globalization;
using NPOI.HSSF.Util;
using NPOI.SS.UserModel;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>Range.Borders: one <see cref="Border"/> per <see cref="XlBordersIndex"/>.</summary>
    public class Borders
    {
        private readonly Range range;

        internal Borders(Range range)
        {
            this.range = range;
        }

        public Border this[XlBordersIndex Index]
        {
            get { return new Border(range, Index); }
        }
    }

    /// <summary>
    /// One border line of a range: an outer edge, the lines between its cells (xlInside*, nothing for a
    /// single row/column), or the diagonals. Only what the code sets is there, and only the values it uses:
    /// LineStyle xlContinuous / xlLineStyleNone, Weight xlThin, ColorIndex xlAutomatic or 1..56.
    /// The properties can only be set.
    /// </summary>
    public class Border
    {
        private enum Side { Left, Right, Top, Bottom, DiagonalDown, DiagonalUp }

        private readonly Range range;
        private readonly XlBordersIndex index;

        internal Border(Range range, XlBordersIndex index)
        {
            this.range = range;
            this.index = index;
        }

        public object LineStyle
        {
            set
            {
                int style = ToInt(value, "LineStyle");
                if (style == (int)XlLineStyle.xlLineStyleNone)
                {
                    Apply("line=none", BorderStyle.None, null, false);
                }
                else if (style == (int)XlLineStyle.xlContinuous)
                {
                    Apply("line=continuous", BorderStyle.Thin, null, true);
                }
                else
                {
                    // Excel also accepts dashed, dotted, double and other line styles here; this
                    // stub throws for every value except xlContinuous and xlLineStyleNone.
                    throw new NotSupportedException("Border.LineStyle = " + style + " is not supported by the Excel stand-in.");
                }
            }
        }

        public object Weight
        {
            set
            {
                int weight = ToInt(value, "Weight");
                if (weight != (int)XlBorderWeight.xlThin)
                {
                    // Excel also accepts xlHairline, xlMedium and xlThick as a border weight; this
                    // stub throws for every weight except xlThin.
                    throw new NotSupportedException("Border.Weight = " + weight + " is not supported by the Excel stand-in.");
                }
                Apply("weight=thin", BorderStyle.Thin, null, false);
            }
        }

        public object ColorIndex
        {
            set
            {
                int color = ToInt(value, "ColorIndex");
                short palette;
                if (color == (int)Constants.xlAutomatic)
                {
                    palette = HSSFColor.Automatic.Index; // 64
                }
                else if (color >= 1 && color <= 56)
                {
                    palette = (short)(color + 7); // Excel's ColorIndex n is palette entry n + 7 in the file
                }
                else
                {
                    throw new NotSupportedException("Border.ColorIndex = " + color + " is not supported by the Excel stand-in.");
                }
                Apply("color=" + palette, null, palette, false);
            }
        }

        /// <summary>
        /// Sets the line (when <paramref name="line"/> is given) or only the colour of every affected cell side.
        /// <paramref name="keepSolidLine"/>: xlContinuous leaves a side alone that already has a solid line
        /// (it only says "continuous", not how thick).
        /// </summary>
        private void Apply(string change, BorderStyle? line, short? color, bool keepSolidLine)
        {
            Workbook book = range.Sheet.Book;
            foreach (KeyValuePair<ICell, Side> target in Targets())
            {
                ICell cell = target.Key;
                Side side = target.Value;
                ICellStyle style = cell.CellStyle;
                if (keepSolidLine && IsSolid(Current(style, side)))
                {
                    continue;
                }
                if (Matches(style, side, line, color))
                {
                    continue;
                }
                cell.CellStyle = book.DeriveStyle(style, side + ":" + change, s => Set(s, side, line, color));
            }
        }

        private IEnumerable<KeyValuePair<ICell, Side>> Targets()
        {
            int r1 = range.FirstRow, r2 = range.LastRow, c1 = range.FirstColumn, c2 = range.LastColumn;
            switch (index)
            {
                case XlBordersIndex.xlEdgeLeft:
                    for (int r = r1; r <= r2; r++) yield return Pair(r, c1, Side.Left);
                    break;
                case XlBordersIndex.xlEdgeRight:
                    for (int r = r1; r <= r2; r++) yield return Pair(r, c2, Side.Right);
                    break;
                case XlBordersIndex.xlEdgeTop:
                    for (int c = c1; c <= c2; c++) yield return Pair(r1, c, Side.Top);
                    break;
                case XlBordersIndex.xlEdgeBottom:
                    for (int c = c1; c <= c2; c++) yield return Pair(r2, c, Side.Bottom);
                    break;
                case XlBordersIndex.xlInsideVertical:
                    // The line between two cells is stored on both of them, as Excel does.
                    for (int r = r1; r <= r2; r++)
                    {
                        for (int c = c1; c < c2; c++)
                        {
                            yield return Pair(r, c, Side.Right);
                            yield return Pair(r, c + 1, Side.Left);
                        }
                    }
                    break;
                case XlBordersIndex.xlInsideHorizontal:
                    for (int r = r1; r < r2; r++)
                    {
                        for (int c = c1; c <= c2; c++)
                        {
                            yield return Pair(r, c, Side.Bottom);
                            yield return Pair(r + 1, c, Side.Top);
                        }
                    }
                    break;
                case XlBordersIndex.xlDiagonalDown:
                case XlBordersIndex.xlDiagonalUp:
                    Side diagonal = index == XlBordersIndex.xlDiagonalDown ? Side.DiagonalDown : Side.DiagonalUp;
                    for (int r = r1; r <= r2; r++)
                    {
                        for (int c = c1; c <= c2; c++)
                        {
                            yield return Pair(r, c, diagonal);
                        }
                    }
                    break;
                default:
                    throw new NotSupportedException("Borders[" + index + "] is not supported by the Excel stand-in.");
            }
        }

        private KeyValuePair<ICell, Side> Pair(int row, int column, Side side)
        {
            return new KeyValuePair<ICell, Side>(range.GetOrCreateCell(row, column), side);
        }

        // NPOI: BorderDiagonal 1 = Backward (top left to bottom right, Excel's "down"), 2 = Forward ("up");
        // the two diagonals share one line style and colour in the .xls format.
        private static int DiagonalBit(Side side)
        {
            return side == Side.DiagonalDown ? 1 : 2;
        }

        private static BorderStyle Current(ICellStyle s, Side side)
        {
            switch (side)
            {
                case Side.Left: return s.BorderLeft;
                case Side.Right: return s.BorderRight;
                case Side.Top: return s.BorderTop;
                case Side.Bottom: return s.BorderBottom;
                default:
                    return ((int)s.BorderDiagonal & DiagonalBit(side)) != 0 ? s.BorderDiagonalLineStyle : BorderStyle.None;
            }
        }

        private static short CurrentColor(ICellStyle s, Side side)
        {
            switch (side)
            {
                case Side.Left: return s.LeftBorderColor;
                case Side.Right: return s.RightBorderColor;
                case Side.Top: return s.TopBorderColor;
                case Side.Bottom: return s.BottomBorderColor;
                default: return s.BorderDiagonalColor;
            }
        }

        private static bool IsSolid(BorderStyle b)
        {
            return b == BorderStyle.Thin || b == BorderStyle.Medium || b == BorderStyle.Thick || b == BorderStyle.Hair;
        }

        private static bool Matches(ICellStyle s, Side side, BorderStyle? line, short? color)
        {
            if (line.HasValue && Current(s, side) != line.Value)
            {
                return false;
            }
            if (color.HasValue && CurrentColor(s, side) != color.Value)
            {
                return false;
            }
            return true;
        }

        private static void Set(ICellStyle s, Side side, BorderStyle? line, short? color)
        {
            switch (side)
            {
                case Side.Left:
                    if (line.HasValue) s.BorderLeft = line.Value;
                    if (color.HasValue) s.LeftBorderColor = color.Value;
                    break;
                case Side.Right:
                    if (line.HasValue) s.BorderRight = line.Value;
                    if (color.HasValue) s.RightBorderColor = color.Value;
                    break;
                case Side.Top:
                    if (line.HasValue) s.BorderTop = line.Value;
                    if (color.HasValue) s.TopBorderColor = color.Value;
                    break;
                case Side.Bottom:
                    if (line.HasValue) s.BorderBottom = line.Value;
                    if (color.HasValue) s.BottomBorderColor = color.Value;
                    break;
                default:
                    if (line.HasValue)
                    {
                        int bits = (int)s.BorderDiagonal;
                        bits = line.Value == BorderStyle.None ? bits & ~DiagonalBit(side) : bits | DiagonalBit(side);
                        if (bits != 0)
                        {
                            s.BorderDiagonalLineStyle = line.Value == BorderStyle.None ? s.BorderDiagonalLineStyle : line.Value;
                        }
                        else
                        {
                            s.BorderDiagonalLineStyle = BorderStyle.None;
                        }
                        s.BorderDiagonal = (BorderDiagonal)bits;
                    }
                    if (color.HasValue) s.BorderDiagonalColor = color.Value;
                    break;
            }
        }

        internal static int ToInt(object value, string property)
        {
            if (value is Enum || value is int || value is short || value is long || value is double || value is float
                || value is decimal || value is byte)
            {
                return Convert.ToInt32(value, CultureInfo.InvariantCulture);
            }
            throw new ArgumentException(property + " must be a number or an Excel constant.", property);
        }
    }

    /// <summary>Range.Interior: the background fill.</summary>
    public class Interior
    {
        private readonly Range range;

        internal Interior(Range range)
        {
            this.range = range;
        }

        /// <summary>
        /// Solid fill in an OLE colour (0x00BBGGRR, what ColorTranslator.ToOle gives). An .xls file only
        /// has a 56-colour palette, so the nearest palette colour is used. Set only.
        /// </summary>
        public object Color
        {
            // In Excel, Interior.Color can also be read back; this stub gives no getter, so only
            // assignment compiles.
            set
            {
                int ole = Border.ToInt(value, "Color");
                byte red = (byte)(ole & 0xFF), green = (byte)((ole >> 8) & 0xFF), blue = (byte)((ole >> 16) & 0xFF);
                Workbook book = range.Sheet.Book;
                var palette = book.Npoi.GetCustomPalette();
                HSSFColor color = palette.FindColor(red, green, blue) ?? palette.FindSimilarColor(red, green, blue);
                short index = color.Indexed;
                for (int r = range.FirstRow; r <= range.LastRow; r++)
                {
                    for (int c = range.FirstColumn; c <= range.LastColumn; c++)
                    {
                        ICell cell = range.GetOrCreateCell(r, c);
                        ICellStyle style = cell.CellStyle;
                        if (style.FillPattern == FillPattern.SolidForeground && style.FillForegroundColor == index)
                        {
                            continue;
                        }
                        cell.CellStyle = book.DeriveStyle(style, "fill=" + index, s =>
                        {
                            s.FillPattern = FillPattern.SolidForeground;
                            s.FillForegroundColor = index;
                        });
                    }
                }
            }
        }
    }
}
