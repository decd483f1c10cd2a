// Stand-in for the Excel COM interop (Microsoft.Office.Interop.Excel): there is no Excel/COM under Mono,
// so these types keep the workbook in memory and hand the real work on to NPOI (HSSF, .xls).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>
    /// One open workbook: an NPOI <see cref="HSSFWorkbook"/> held in memory. Nothing reaches the disk until
    /// Save (back to the path it was opened from) or Close(true).
    /// </summary>
    public class Workbook
    {
        private readonly Application application;
        private readonly Workbooks owner;
        private readonly string path;
        private readonly bool readOnly;
        private readonly Sheets sheets;
        private Dictionary<ISheet, Worksheet> wrappers = new Dictionary<ISheet, Worksheet>(new SameObject());
        private readonly Dictionary<string, short> derivedStyles = new Dictionary<string, short>(); // by style index
        private HSSFWorkbook npoi;
        private IFormulaEvaluator evaluator;
        private DataFormatter formatter;
        private bool changed;

        internal Workbook(Application application, Workbooks owner, string filename, bool readOnly)
        {
            if (string.IsNullOrEmpty(filename))
            {
                throw new ArgumentException("Workbooks.Open: no file name given.", "Filename");
            }
            this.application = application;
            this.owner = owner;
            this.path = Path.GetFullPath(filename);
            this.readOnly = readOnly;

            // The bytes are read first so the file is not held open; Excel-2007 files (.xlsx) are refused
            // by HSSF with an exception that says so.
            byte[] bytes = File.ReadAllBytes(this.path);
            using (var stream = new MemoryStream(bytes))
            {
                npoi = new HSSFWorkbook(stream);
            }
            sheets = new Sheets(this);
        }

        public Sheets Sheets
        {
            get { CheckOpen(); return sheets; }
        }

        /// <summary>Writes the workbook back to the path it was opened from.</summary>
        public void Save()
        {
            CheckOpen();
            if (readOnly)
            {
                throw new InvalidOperationException("Workbook.Save: '" + path + "' was opened read-only.");
            }
            WriteTo(path);
        }

        /// <summary>
        /// Closes the workbook. SaveChanges true saves first (to Filename when one is given, else to the path
        /// it was opened from); false or missing drops the changes. RouteWorkbook is ignored.
        /// </summary>
        public void Close([Optional] object SaveChanges, [Optional] object Filename, [Optional] object RouteWorkbook)
        {
            if (npoi == null)
            {
                return;
            }
            if (SaveChanges is bool && (bool)SaveChanges)
            {
                string target = Filename as string;
                if (string.IsNullOrEmpty(target))
                {
                    Save();
                }
                else
                {
                    WriteTo(Path.GetFullPath(target));
                }
            }
            owner.Remove(this);
            npoi.Close();
            npoi = null;
            evaluator = null;
            wrappers.Clear();
            derivedStyles.Clear();
        }

        // ---- shared by Sheets, Worksheet and Range ----

        internal HSSFWorkbook Npoi
        {
            get { CheckOpen(); return npoi; }
        }

        internal Application Application
        {
            get { return application; }
        }

        internal Worksheet Wrap(ISheet sheet)
        {
            Worksheet ws;
            if (!wrappers.TryGetValue(sheet, out ws))
            {
                ws = new Worksheet(this, sheet);
                wrappers.Add(sheet, ws);
            }
            return ws;
        }

        internal void Forget(ISheet sheet)
        {
            wrappers.Remove(sheet);
        }

        /// <summary>Called after every cell write: cached formula results are stale from then on.</summary>
        internal void CellsChanged()
        {
            changed = true;
            if (evaluator != null)
            {
                evaluator.ClearAllCachedResultValues();
            }
        }

        internal IFormulaEvaluator Evaluator
        {
            get
            {
                if (evaluator == null)
                {
                    evaluator = new HSSFFormulaEvaluator(Npoi);
                }
                return evaluator;
            }
        }

        internal DataFormatter Formatter
        {
            get
            {
                if (formatter == null)
                {
                    formatter = new DataFormatter(CultureInfo.CurrentCulture);
                }
                return formatter;
            }
        }

        /// <summary>
        /// The cell style that is <paramref name="baseStyle"/> with one change applied. Each (style, change)
        /// pair is made once, so filling many cells does not run into the .xls limit of 4000 cell styles.
        /// </summary>
        internal ICellStyle DeriveStyle(ICellStyle baseStyle, string changeKey, Action<ICellStyle> change)
        {
            string key = baseStyle.Index.ToString(CultureInfo.InvariantCulture) + "|" + changeKey;
            short index;
            if (derivedStyles.TryGetValue(key, out index))
            {
                return Npoi.GetCellStyleAt(index);
            }
            ICellStyle style = Npoi.CreateCellStyle();
            style.CloneStyleFrom(baseStyle);
            change(style);
            derivedStyles.Add(key, style.Index);
            return style;
        }

        /// <summary>
        /// Runs a sheet move or removal and then puts back every defined name and cell formula whose text
        /// it changed. NPOI 2.7.2's HSSF SetSheetOrder re-points the print areas and print titles of the
        /// moved sheets to the wrong sheet; the formula text (sheet names) taken before the move is right.
        /// A reference to a removed sheet cannot be put back and stays #REF!, as in Excel.
        /// </summary>
        internal void KeepReferences(Action change)
        {
            HSSFWorkbook wb = Npoi;
            var names = new List<KeyValuePair<IName, string>>();
            for (int i = 0; i < wb.NumberOfNames; i++)
            {
                IName name = wb.GetNameAt(i);
                string formula = TryRead(() => name.RefersToFormula);
                if (formula != null)
                {
                    names.Add(new KeyValuePair<IName, string>(name, formula));
                }
            }
            var formulas = new List<KeyValuePair<ICell, string>>();
            for (int i = 0; i < wb.NumberOfSheets; i++)
            {
                foreach (IRow row in wb.GetSheetAt(i))
                {
                    foreach (ICell cell in row.Cells)
                    {
                        if (cell.CellType == CellType.Formula)
                        {
                            string formula = TryRead(() => cell.CellFormula);
                            if (formula != null)
                            {
                                formulas.Add(new KeyValuePair<ICell, string>(cell, formula));
                            }
                        }
                    }
                }
            }

            change();

            var remaining = new HashSet<IName>();
            for (int i = 0; i < wb.NumberOfNames; i++)
            {
                remaining.Add(wb.GetNameAt(i));
            }
            foreach (var entry in names)
            {
                if (remaining.Contains(entry.Key) && TryRead(() => entry.Key.RefersToFormula) != entry.Value)
                {
                    TryDo(() => entry.Key.RefersToFormula = entry.Value);
                }
            }
            foreach (var entry in formulas)
            {
                ICell cell = entry.Key;
                if (wb.GetSheetIndex(cell.Sheet) >= 0 && cell.CellType == CellType.Formula
                    && TryRead(() => cell.CellFormula) != entry.Value)
                {
                    TryDo(() => cell.SetCellFormula(entry.Value));
                }
            }
            CellsChanged();
        }

        /// <summary>
        /// Writes the workbook to memory and reads it back, so that NPOI's object model matches its records
        /// again. Needed after HSSFWorkbook.SetPrintArea, which adds a name record without the matching
        /// HSSFName; NPOI then pairs the wrong name objects with records (e.g. in the RepeatingRows setter
        /// and RemoveName). The Worksheet objects handed out keep working: they are re-pointed by position.
        /// </summary>
        internal void Reload()
        {
            HSSFWorkbook old = Npoi;
            HSSFWorkbook fresh;
            using (var buffer = new MemoryStream())
            {
                old.Write(buffer, true);
                buffer.Position = 0;
                fresh = new HSSFWorkbook(buffer);
            }
            var rebound = new Dictionary<ISheet, Worksheet>(new SameObject());
            foreach (var pair in wrappers)
            {
                int position = old.GetSheetIndex(pair.Key);
                if (position >= 0)
                {
                    ISheet sheet = fresh.GetSheetAt(position);
                    pair.Value.Rebind(sheet);
                    rebound.Add(sheet, pair.Value);
                }
            }
            wrappers = rebound;
            npoi = fresh; // cell style numbers stay the same, so derivedStyles stays valid
            evaluator = null;
        }

        private static string TryRead(Func<string> read)
        {
            try
            {
                return read();
            }
            catch (Exception)
            {
                return null;
            }
        }

        private static void TryDo(Action action)
        {
            try
            {
                action();
            }
            catch (Exception)
            {
                // e.g. the formula names a sheet that is gone: NPOI's #REF! stays.
            }
        }

        private void WriteTo(string target)
        {
            if (changed)
            {
                RefreshFormulaResults();
                // Ask Excel to recalculate on open, whatever cached results the file carries.
                npoi.ForceFormulaRecalculation = true;
                for (int i = 0; i < npoi.NumberOfSheets; i++)
                {
                    npoi.GetSheetAt(i).ForceFormulaRecalculation = true;
                }
            }
            // Written to memory first, so a failure does not leave a half-written file behind.
            byte[] bytes;
            using (var buffer = new MemoryStream())
            {
                npoi.Write(buffer, true);
                bytes = buffer.ToArray();
            }
            File.WriteAllBytes(target, bytes);
        }

        /// <summary>Best effort: stores fresh results in the formula cells (NPOI lacks a few functions).</summary>
        private void RefreshFormulaResults()
        {
            IFormulaEvaluator ev = Evaluator;
            ev.ClearAllCachedResultValues();
            for (int i = 0; i < npoi.NumberOfSheets; i++)
            {
                foreach (IRow row in npoi.GetSheetAt(i))
                {
                    foreach (ICell cell in row.Cells)
                    {
                        if (cell.CellType != CellType.Formula)
                        {
                            continue;
                        }
                        try
                        {
                            ev.EvaluateFormulaCell(cell);
                        }
                        catch (Exception)
                        {
                            // Keeps the old cached result; Excel recalculates on open anyway.
                        }
                    }
                }
            }
        }

        private void CheckOpen()
        {
            if (npoi == null)
            {
                throw new InvalidOperationException("The workbook '" + path + "' has been closed.");
            }
        }

        private sealed class SameObject : IEqualityComparer<ISheet>
        {
            public bool Equals(ISheet x, ISheet y)
            {
                return ReferenceEquals(x, y);
            }

            public int GetHashCode(ISheet obj)
            {
                return RuntimeHelpers.GetHashCode(obj);
            }
        }
    }

    /// <summary>The sheets of a workbook, numbered from 1 as in Excel.</summary>
    public class Sheets
    {
        private readonly Workbook book;

        internal Sheets(Workbook book)
        {
            this.book = book;
        }

        public int Count
        {
            get { return book.Npoi.NumberOfSheets; }
        }

        /// <summary>
        /// A sheet by 1-based number or by name (names compare without case, as in Excel). Returns object,
        /// as the real interop does; the caller casts it to <see cref="Worksheet"/>.
        /// </summary>
        public object this[object Index]
        {
            get
            {
                HSSFWorkbook wb = book.Npoi;
                string name = Index as string;
                int i;
                if (name != null)
                {
                    i = wb.GetSheetIndex(name);
                    if (i < 0)
                    {
                        throw new ArgumentException("Sheets[\"" + name + "\"]: the workbook has no sheet of that name.", "Index");
                    }
                }
                else if (Index is int || Index is short || Index is long || Index is double || Index is float
                         || Index is decimal || Index is byte)
                {
                    int n = Convert.ToInt32(Index, CultureInfo.InvariantCulture);
                    if (n < 1 || n > wb.NumberOfSheets)
                    {
                        throw new ArgumentOutOfRangeException("Index", n,
                            "Sheets[" + n + "]: the workbook has " + wb.NumberOfSheets + " sheet(s), numbered from 1.");
                    }
                    i = n - 1;
                }
                else
                {
                    throw new ArgumentException("Sheets[...]: give a sheet number (from 1) or a sheet name.", "Index");
                }
                return book.Wrap(wb.GetSheetAt(i));
            }
        }
    }
}
