// Stand-in for the Excel COM interop (Microsoft.Office.Interop.Excel): there is no Excel/COM under Mono,
// so these types keep the workbook in memory and hand the real work on to NPOI (HSSF, .xls).
using System;
using System.Runtime.InteropServices;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>One worksheet; wraps an NPOI sheet and finds its position afresh on every use.</summary>
    public class Worksheet
    {
        private readonly Workbook book;
        private ISheet sheet;
        private readonly RangeIndexer range;

        internal Worksheet(Workbook book, ISheet sheet)
        {
            this.book = book;
            this.sheet = sheet;
            this.range = new RangeIndexer(this);
        }

        /// <summary>The tab name. Setting a name that another sheet has, or that Excel forbids
        /// (over 31 characters, any of : \ / ? * [ ]), throws ArgumentException.</summary>
        public string Name
        {
            get { return Book.Npoi.GetSheetName(Position); }
            set { Book.Npoi.SetSheetName(Position, value); }
        }

        /// <summary>Makes this the active sheet and the only selected tab.</summary>
        public void Activate()
        {
            HSSFWorkbook wb = Book.Npoi;
            int i = Position;
            wb.SetActiveSheet(i);
            wb.SetSelectedTab(i);
            if (wb.FirstVisibleTab > i)
            {
                wb.FirstVisibleTab = i;
            }
        }

        /// <summary>
        /// Copies the sheet into the same workbook, in front of <paramref name="Before"/> or behind
        /// <paramref name="After"/> (give one of them). The copy is named the way Excel names it
        /// ("Name (2)", "Name (3)", ...), keeps the print area and repeated rows/columns, and becomes the
        /// active sheet. Copying into a new workbook (neither given) is not supported.
        /// </summary>
        public void Copy([Optional] object Before, [Optional] object After)
        {
            Worksheet before = Before as Worksheet;
            Worksheet after = After as Worksheet;
            if ((before == null) == (after == null))
            {
                throw new NotSupportedException("Worksheet.Copy: give exactly one of Before and After (a sheet of the same workbook).");
            }
            Worksheet anchor = before ?? after;
            if (anchor.book != book)
            {
                throw new NotSupportedException("Worksheet.Copy: copying into another workbook is not supported.");
            }

            HSSFWorkbook wb = Book.Npoi;
            int source = Position;
            string printArea = wb.GetPrintArea(source);
            CellRangeAddress repeatingRows = sheet.RepeatingRows;
            CellRangeAddress repeatingColumns = sheet.RepeatingColumns;

            ISheet copy = wb.CloneSheet(source); // added as the last sheet
            int target = before != null ? before.Position : after.Position + 1;
            book.KeepReferences(() => wb.SetSheetOrder(copy.SheetName, target));
            int position = wb.GetSheetIndex(copy);

            // NPOI's CloneSheet copies neither the print area nor the print titles; Excel's Copy does.
            if (repeatingRows != null && copy.RepeatingRows == null)
            {
                copy.RepeatingRows = repeatingRows;
            }
            if (repeatingColumns != null && copy.RepeatingColumns == null)
            {
                copy.RepeatingColumns = repeatingColumns;
            }
            if (printArea != null && wb.GetPrintArea(position) == null)
            {
                int bang = printArea.LastIndexOf('!');
                wb.SetPrintArea(position, bang >= 0 ? printArea.Substring(bang + 1) : printArea);
                book.Reload(); // see Workbook.Reload: SetPrintArea leaves NPOI's name list out of step
            }

            book.Wrap(book.Npoi.GetSheetAt(position)).Activate();
        }

        /// <summary>Removes the sheet from the workbook. The last remaining sheet cannot be deleted.</summary>
        public void Delete()
        {
            HSSFWorkbook wb = Book.Npoi;
            int i = Position;
            if (wb.NumberOfSheets == 1)
            {
                throw new InvalidOperationException("Worksheet.Delete: a workbook must keep at least one sheet.");
            }
            // Names that belong to the sheet (its print area, print titles) go with it, as in Excel;
            // NPOI would keep them as workbook-wide names pointing at #REF!.
            for (int n = wb.NumberOfNames - 1; n >= 0; n--)
            {
                if (wb.GetNameAt(n).SheetIndex == i)
                {
                    wb.RemoveName(n);
                }
            }
            book.KeepReferences(() => wb.RemoveSheetAt(i));
            book.Forget(sheet);
            // Leave exactly one selected tab, the active one.
            wb.SetSelectedTab(wb.ActiveSheetIndex);
        }

        /// <summary>All cells of the sheet; index it as Cells[row, column], both from 1.</summary>
        public Range Cells
        {
            get
            {
                var version = Book.Npoi.SpreadsheetVersion;
                return new Range(this, 0, 0, version.LastRowIndex, version.LastColumnIndex);
            }
        }

        /// <summary>Range[Cell1, Cell2]: the rectangle spanned by two cells or ranges ("A1" text or Range).</summary>
        public RangeIndexer Range
        {
            get { return range; }
        }

        /// <summary>
        /// Protects the sheet with <paramref name="Password"/> (missing or null: no password). NPOI always
        /// protects contents, drawing objects and scenarios together; UserInterfaceOnly is not stored in a
        /// file by Excel either. The stand-in itself never refuses writes to a protected sheet.
        /// </summary>
        public void Protect([Optional] object Password, [Optional] object DrawingObjects, [Optional] object Contents,
            [Optional] object Scenarios, [Optional] object UserInterfaceOnly)
        {
            int unused = Position; // throws if the sheet was deleted
            string password = Password as string ?? string.Empty;
            sheet.ProtectSheet(password);
        }

        // ---- shared with Range ----

        /// <summary>After Workbook.Reload: the same sheet in the re-read workbook.</summary>
        internal void Rebind(ISheet reread)
        {
            sheet = reread;
        }

        internal Workbook Book
        {
            get { return book; }
        }

        internal ISheet Npoi
        {
            get { return sheet; }
        }

        /// <summary>0-based position of the sheet now.</summary>
        internal int Position
        {
            get
            {
                int i = book.Npoi.GetSheetIndex(sheet);
                if (i < 0)
                {
                    throw new InvalidOperationException("The worksheet has been deleted.");
                }
                return i;
            }
        }
    }

    /// <summary>
    /// What <c>Worksheet.Range</c> returns. The real interop has an indexed property there
    /// (<c>sheet.Range[Cell1, Cell2]</c>), which C# can only declare as a property returning an indexer.
    /// </summary>
    public sealed class RangeIndexer
    {
        private readonly Worksheet sheet;

        internal RangeIndexer(Worksheet sheet)
        {
            this.sheet = sheet;
        }

        /// <summary>
        /// The smallest rectangle holding both corners. Each corner is a <see cref="Microsoft.Office.Interop.Excel.Range"/> of this
        /// sheet or A1-style text ("C3", "$C$3", "B9:J11").
        /// </summary>
        public Range this[object Cell1, object Cell2]
        {
            get
            {
                CellRangeAddress a = Corner(Cell1, "Cell1");
                CellRangeAddress b = Corner(Cell2, "Cell2");
                return new Range(sheet,
                    Math.Min(a.FirstRow, b.FirstRow), Math.Min(a.FirstColumn, b.FirstColumn),
                    Math.Max(a.LastRow, b.LastRow), Math.Max(a.LastColumn, b.LastColumn));
            }
        }

        private CellRangeAddress Corner(object corner, string argument)
        {
            Range r = corner as Range;
            if (r != null)
            {
                if (r.Sheet != sheet)
                {
                    throw new ArgumentException("Range[...]: the range belongs to another sheet.", argument);
                }
                return new CellRangeAddress(r.FirstRow, r.LastRow, r.FirstColumn, r.LastColumn);
            }
            string text = corner as string;
            if (text != null)
            {
                return Range.ParseA1(text, argument);
            }
            throw new ArgumentException("Range[...]: give a Range or A1-style text such as \"C3\".", argument);
        }
    }
}
