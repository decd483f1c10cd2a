/*
 * Wraps one Excel instance driven through COM interop: the constructor starts Excel, opens a
 * workbook from a path and takes its first worksheet as the current sheet, held in activateSheet.
 * Cell reading, writing, formatting and protection act on that current sheet, which ActivateSheet
 * and both ExcelSheetCopy overloads replace. Cell-number methods build ranges through the sheet's
 * Cells, while the string overloads take A1-style addresses. CloseBook only records that the book
 * should be closed. Release must be called last: it closes the book and quits Excel when CloseBook
 * was called, and it releases the COM references.
 */
using System;
using System.Runtime.InteropServices;
using Excel = Microsoft.Office.Interop.Excel;

namespace CommonProcessLib.ExcelOutput
{
    /// <summary>
    /// Excel操作クラス
    /// </summary>
    public class ExcelObject
    {
        /// <summary>
        /// app, books and book are set in the constructor and released by Release in reverse order
        /// of creation.
        /// </summary>
        private Excel.Application app;
        private Excel.Workbooks books;
        private Excel.Workbook book;
        private Excel.Sheets sheets;
        /// <summary>
        /// The sheet every cell method works on; it is released and replaced whenever a sheet copy
        /// runs.
        /// </summary>
        private Excel.Worksheet activateSheet;
        /// <summary>
        /// Set by CloseBook and read by Release to decide whether to close the book and quit Excel
        /// before releasing them.
        /// </summary>
        private bool IsCloseBook;

        /// <summary>
        /// FileOpen must run before the sheet lookup because book is null until then. The current
        /// sheet is index 1, since Sheets is 1-based, and not whichever sheet the file last had
        /// active.
        /// </summary>
        public ExcelObject(bool IsVisible, bool IsDisplayAlerts, string filePath)
        {
            IsCloseBook = false;
            // Excelオブジェクト作成
            this.app = new Excel.ApplicationClass();
            // Excelを表示する
            this.app.Visible = IsVisible;
            // 警告を表示しない
            this.app.DisplayAlerts = IsDisplayAlerts;
            // ブックの集合を取得
            this.books = this.app.Workbooks;
            // Excelファイルを開く
            this.FileOpen(filePath);
            // アクティブなシートを取得
            this.activateSheet = (Excel.Worksheet)book.Sheets[1];
        }

        /// <summary>
        /// 現在アクティブなシート名を取得する。
        /// </summary>
        /// <returns>シート名</returns>
        public string GetActivateBookName()
        {
            // Returns the name of the current worksheet, not of the workbook.
            return this.activateSheet.Name;
        }

        /// <summary>
        /// Excelの可視化処理
        /// </summary>
        public void Visible(bool IsVisible)
        {
            try
            {
                // Excelを表示
                this.app.Visible = IsVisible;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }

        }

        /// <summary>
        /// Excelファイルを開く
        /// </summary>
        /// <param name="fileName">ファイルのフルパス</param>
        private void FileOpen(string fileName)
        {
            // Open takes its options positionally: the tenth argument, Editable, is false, and
            // every other option keeps Excel's default. A failure here propagates out of the
            // constructor.
            try
            {
                // ファイルを開く
                this.book = this.books.Open(fileName, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing,
                                            Type.Missing, Type.Missing, false, Type.Missing, Type.Missing, Type.Missing);
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 指定したシートをアクティブにする
        /// </summary>
        /// <param name="activateSheetIdx">指定したシート番号</param>
        public void ActivateSheet(int activateSheetIdx)
        {
            // activateSheetIdx is 1-based. An index beyond Sheets.Count makes the COM indexer
            // throw before the assignment, so activateSheet is left unchanged.
            try
            {
                // 対象のシートを取得
                this.activateSheet = (Excel.Worksheet)book.Sheets[activateSheetIdx];
                // 取得したシートをアクティブにする
                this.activateSheet.Activate();
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 指定したシートをコピーして、アクティブにする
        /// </summary>
        /// <param name="copySheetIdx">コピー先のシート番号</param>
        public void ExcelSheetCopy(int copySheetIdx)
        {
            try
            {
                // Copies the last sheet of the book and inserts the copy before the sheet at
                // copySheetIdx, so the copy takes that index and the old sheet moves up by one.
                // For example, with 3 sheets and copySheetIdx 2, sheet 3 is copied to position 2
                // and the book then has 4 sheets.
                int cnt = book.Sheets.Count;
                Excel.Worksheet addSheet = (Excel.Worksheet)book.Sheets[cnt];
                Excel.Worksheet copySheet = (Excel.Worksheet)book.Sheets[copySheetIdx];

                // sheet copy
                addSheet.Copy(copySheet, Type.Missing);

                // The local sheet references and the previous current sheet are released before
                // activateSheet is replaced, so the old sheet's reference is not kept.
                Marshal.ReleaseComObject(copySheet);
                Marshal.ReleaseComObject(addSheet);
                Marshal.ReleaseComObject(this.activateSheet);

                // sheet activate
                this.activateSheet = (Excel.Worksheet)book.Sheets[copySheetIdx];
                // book.Sheets[copySheetIdx] now returns the new copy, so the copy becomes the
                // current and active sheet.
                this.activateSheet.Activate();
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 指定したシートの最後をコピーして、アクティブにする
        /// </summary>
        public void ExcelSheetCopy()
        {
            try
            {
                // Works like the indexed overload with index 1: the last sheet is copied to the
                // front of the book and the copy becomes the current sheet.
                int cnt = book.Sheets.Count;
                Excel.Worksheet addSheet = (Excel.Worksheet)book.Sheets[cnt];
                Excel.Worksheet copySheet = (Excel.Worksheet)book.Sheets[1];

                // sheet copy
                addSheet.Copy(copySheet, Type.Missing);

                Marshal.ReleaseComObject(copySheet);
                Marshal.ReleaseComObject(addSheet);
                Marshal.ReleaseComObject(this.activateSheet);

                // sheet activate
                this.activateSheet = (Excel.Worksheet)book.Sheets[1];
                this.activateSheet.Activate();
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// アクティブなシートに名前を設定する処理
        /// </summary>
        /// <param name="Text">シート名</param>
        public void SetSheetName(string Text)
        {
            try
            {
                // Excel rejects names that break its sheet naming rules, such as the name of
                // another sheet, and the COM exception is rethrown.
                activateSheet.Name = Text;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }

        }

        /// <summary>
        /// 指定した範囲に文字列を記入する処理
        /// </summary>
        /// <param name="Point_X">開始座標Ｘ</param>
        /// <param name="Point_Y">開始座標Ｙ</param>
        /// <param name="End_X">終了座標Ｘ</param>
        /// <param name="End_Y">終了座標Ｙ</param>
        /// <param name="Text">文字</param>
        public void SetTextForRange(int Point_X, int Point_Y, int End_X, int End_Y, string Text)
        {
            try
            {
                Excel.Range objRng;
                Excel.Range objRngs = activateSheet.Cells;

                // Cells is indexed [row, column], so Point_Y and End_Y are rows and Point_X and
                // End_X are columns; for example, (2, 3, 4, 5) spans B3:D5. Assigning one string
                // to Value2 writes that same text into every cell of the range.
                objRng = activateSheet.Range[objRngs[Point_Y, Point_X], objRngs[End_Y, End_X]];
                objRng.Value2 = Text;

                // Both range references are released right away rather than waiting for Release.
                Marshal.ReleaseComObject(objRngs);
                Marshal.ReleaseComObject(objRng);
                objRng = null;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 指定したシートを削除する処理
        /// </summary>
        /// <param name="Name">シート名</param>
        public void DeleteSheet(string Name)
        {
            try
            {
                // Alerts are turned off so that Excel's delete confirmation does not stop the
                // call, then turned on again afterwards. Name must match an existing sheet;
                // otherwise the Sheets indexer throws.
                this.app.DisplayAlerts = false;

                Excel.Worksheet objSheet = (Excel.Worksheet)book.Sheets[Name];
                objSheet.Delete();

                Marshal.ReleaseComObject(objSheet);
                this.app.DisplayAlerts = true;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 罫線をセットする。
        /// </summary>
        /// <param name="range"></param>
        /// <param name="BordersIndex"></param>
        private void SetLine(Excel.Range range, Excel.XlBordersIndex BordersIndex)
        {
            // Each border passed in is drawn as a thin continuous line in Excel's automatic color.
            Excel.Border objBorder = range.Borders[BordersIndex];
            objBorder.LineStyle = Excel.XlLineStyle.xlContinuous;
            objBorder.Weight = Excel.XlBorderWeight.xlThin;
            objBorder.ColorIndex = Excel.Constants.xlAutomatic;
            objBorder = null;
        }

        /// <summary>
        /// 指定した範囲に罫線を記入する処理
        /// </summary>
        /// <param name="fromRange"></param>
        /// <param name="toRange"></param>
        public void SetLine(string fromRange, string toRange)
        {
            Excel.Range objRng;
            // fromRange and toRange are A1-style addresses such as "A1" and "C3", and the range is
            // the rectangle between them.
            objRng = activateSheet.Range[fromRange, toRange];
            // Diagonals are cleared first, then the four outer edges and the inside horizontal and
            // vertical lines are drawn, which gives every cell of the range a full box.
            objRng.Borders[Excel.XlBordersIndex.xlDiagonalDown].LineStyle = Excel.XlLineStyle.xlLineStyleNone;
            objRng.Borders[Excel.XlBordersIndex.xlDiagonalUp].LineStyle = Excel.XlLineStyle.xlLineStyleNone;

            SetLine(objRng, Excel.XlBordersIndex.xlEdgeLeft);
            SetLine(objRng, Excel.XlBordersIndex.xlEdgeTop);
            SetLine(objRng, Excel.XlBordersIndex.xlEdgeBottom);
            SetLine(objRng, Excel.XlBordersIndex.xlEdgeRight);
            SetLine(objRng, Excel.XlBordersIndex.xlInsideHorizontal);
            SetLine(objRng, Excel.XlBordersIndex.xlInsideVertical);

            objRng = null;
        }

        /// <summary>
        ///ラインを引く
        /// </summary>
        /// <param name="Point_X">開始座標Ｘ</param>
        /// <param name="Point_Y">開始座標Ｙ</param>
        /// <param name="End_X">終了座標Ｘ</param>
        /// <param name="End_Y">終了座標Ｙ</param>
        public void SetLine(int Point_X, int Point_Y, int End_X, int End_Y)
        {
            try
            {
                Excel.Range objRng;
                Excel.Range objRngs = activateSheet.Cells;

                // Draws the same grid as the address overload, with the range built from column X
                // and row Y numbers as in SetTextForRange.
                objRng = activateSheet.Range[objRngs[Point_Y, Point_X], objRngs[End_Y, End_X]];

                objRng.Borders[Excel.XlBordersIndex.xlDiagonalDown].LineStyle = Excel.XlLineStyle.xlLineStyleNone;
                objRng.Borders[Excel.XlBordersIndex.xlDiagonalUp].LineStyle = Excel.XlLineStyle.xlLineStyleNone;

                SetLine(objRng, Excel.XlBordersIndex.xlEdgeLeft);
                SetLine(objRng, Excel.XlBordersIndex.xlEdgeTop);
                SetLine(objRng, Excel.XlBordersIndex.xlEdgeBottom);
                SetLine(objRng, Excel.XlBordersIndex.xlEdgeRight);
                SetLine(objRng, Excel.XlBordersIndex.xlInsideHorizontal);
                SetLine(objRng, Excel.XlBordersIndex.xlInsideVertical);

                objRng = null;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 指定した範囲背景色をセットする
        /// </summary>
        /// <param name="Point_X">開始座標Ｘ</param>
        /// <param name="Point_Y">開始座標Ｙ</param>
        /// <param name="End_X">終了座標Ｘ</param>
        /// <param name="End_Y">終了座標Ｙ</param>
        public void SetColorForRange(int Point_X, int Point_Y, int End_X, int End_Y, string colorName)
        {
            try
            {
                Excel.Range objRange;
                Excel.Range objRngs = activateSheet.Cells;

                objRange = activateSheet.Range[objRngs[Point_Y, Point_X], objRngs[End_Y, End_X]];
                // colorName is six hex digits in RRGGBB order. ToOle turns the Color into Excel's
                // integer form, which stores red in the low byte, so "FF8000" becomes R=255,
                // G=128, B=0 and then the value 0x0080FF.
                var drawColor = stringToColor(colorName);
                objRange.Interior.Color = System.Drawing.ColorTranslator.ToOle(drawColor);

                Marshal.ReleaseComObject(objRngs);
                Marshal.ReleaseComObject(objRange);
                objRange = null;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 終了処理
        /// </summary>
        public void CloseBook()
        {
            try
            {
                // Only records the request. The book is closed without saving, and Excel is quit,
                // when Release runs; without this call, Release skips both steps and only drops
                // the references.
                this.IsCloseBook = true;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 終了呼出ライブラリ
        /// </summary>
        public void Release()
        {
            // Releases from the innermost object outward: the current sheet, then sheets, then the
            // book (closed first if CloseBook was called), then the Workbooks collection and the
            // application.
            if (this.activateSheet != null)
            {
                Marshal.ReleaseComObject(this.activateSheet);
                this.activateSheet = null;
            }

            if (this.sheets != null)
            {
                Marshal.ReleaseComObject(this.sheets);
                this.sheets = null;
            }

            if (this.IsCloseBook)
            {
                // Close(false, ...) discards unsaved changes, so ExcelSave has to run first to
                // keep them.
                this.book.Close(false, Type.Missing, Type.Missing);
            }

            if (this.book != null)
            {
                Marshal.ReleaseComObject(this.book);
                this.book = null;
            }

            if (this.books != null)
            {
                Marshal.ReleaseComObject(this.books);
                this.books = null;
            }

            if (this.app != null)
            {
                // Quit is called only when the workbook was closed; GC.Collect follows so that
                // leftover references can be finalized.
                if (this.IsCloseBook)
                {
                    this.app.Quit();
                }
                Marshal.ReleaseComObject(this.app);
                this.app = null;
            }
            GC.Collect();
        }

        /// <summary>
        /// 文字列を系を受け取る処理
        /// </summary>
        /// <param name="paramValue">文字列</param>
        /// <returns>色</returns>
        private static System.Drawing.Color stringToColor(string paramValue)
        {
            // Reads three two-digit hex pairs from the start of the string. Characters after the
            // sixth are ignored, a string shorter than six characters makes Substring throw, and a
            // non-hex pair, such as one starting with "#", makes int.Parse throw FormatException.
            int R, G, B;
            R = int.Parse(paramValue.Substring(0, 2), System.Globalization.NumberStyles.AllowHexSpecifier);
            G = int.Parse(paramValue.Substring(2, 2), System.Globalization.NumberStyles.AllowHexSpecifier);
            B = int.Parse(paramValue.Substring(4, 2), System.Globalization.NumberStyles.AllowHexSpecifier);

            return System.Drawing.Color.FromArgb(R, G, B);
        }

        /// <summary>
        /// シートから指定対象のセル値を取得します
        /// </summary>
        /// <param name="rowIdx"></param>
        /// <param name="colIdx"></param>
        /// <returns></returns>
        public object getCellDataForValue(int rowIdx, int colIdx)
        {
            object retObj = null;
            try
            {
                // Arguments are row then column, the reverse of the X/Y order used by the range
                // methods. Value returns the raw cell content, such as a double for a number or a
                // DateTime for a date-formatted cell, and null for an empty cell.
                Excel.Range objRange = (Excel.Range)activateSheet.Cells[rowIdx, colIdx];
                retObj = objRange.Value;
                objRange = null;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
            return retObj;
        }

        /// <summary>
        /// シートから指定対象のセル表示値を取得します
        /// </summary>
        /// <param name="rowIdx"></param>
        /// <param name="colIdx"></param>
        /// <returns></returns>
        public string getCellData(int rowIdx, int colIdx)
        {
            string retObj = string.Empty;
            try
            {
                Excel.Range objRange = (Excel.Range)activateSheet.Cells[rowIdx, colIdx];
                // Text is the string as displayed under the cell's number format: a cell holding
                // 1234.5 formatted with separators and no decimals gives "1,235", and an empty
                // cell gives an empty string.
                retObj = objRange.Text.ToString();
                objRange = null;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
            return retObj;
        }

        /// <summary>
        /// シートの保護設定を行います
        /// </summary>
        /// <param name="password"></param>
        public void setSheetProtection(string password)
        {
            // The positional arguments set DrawingObjects, Contents, Scenarios and
            // UserInterfaceOnly all to true. With UserInterfaceOnly, the lock applies to the user,
            // while code driving Excel can still edit the sheet.
            activateSheet.Protect(password, true, true, true, true);
        }

        /// <summary>
        /// 現在のBookのシート数を取得します。
        /// </summary>
        /// <returns></returns>
        public int getSheetCount()
        {
            // Counts every sheet in the book, chart sheets included.
            return book.Sheets.Count;
        }

        /// <summary>
        /// Excelの上書保存処理
        /// </summary>
        public void ExcelSave()
        {
            // Overwrites the file at the path given to the constructor, keeping its existing
            // format.
            this.book.Save();
        }

        /// <summary>
        /// paste data in excel
        /// </summary>
        /// <param name="startX"></param>
        /// <param name="startY"></param>
        /// <param name="offsetX"></param>
        /// <param name="offsetY"></param>
        /// <param name="data"></param>
        public void Paste(int startX, int startY, int offsetX, int offsetY, object[,] data)
        {
            Excel.Range startCellRange = (Excel.Range)activateSheet.Cells[startY, startX];
            // offsetX and offsetY count from the start cell; for a 3 by 2 array at (1,1), pass
            // offsetX=1 and offsetY=2 to get A1:B3.
            Excel.Range endCellRange = (Excel.Range)activateSheet.Cells[startY + offsetY, startX + offsetX];
            // Value takes the 2D array as one block over offsetY + 1 rows and offsetX + 1 columns.
            // If the array is smaller than the range, Excel fills the extra cells with #N/A.
            Excel.Range pasteRange = activateSheet.Range[startCellRange, endCellRange];
            pasteRange.Value = data;
        }

        /// <summary>
        /// setting value to range
        /// </summary>
        /// <param name="fromRange"></param>
        /// <param name="toRange"></param>
        /// <param name="data"></param>
        public void setRangeValue(string fromRange, string toRange, object[,] data)
        {
            Excel.Range objRng;
            // Writes the 2D array over the rectangle between the two A1-style addresses, with the
            // row index first as in Paste.
            objRng = activateSheet.Range[fromRange, toRange];
            objRng.Value = data;
        }

        /// <summary>
        /// setting value to range
        /// </summary>
        /// <param name="fromRange"></param>
        /// <param name="toRange"></param>
        /// <param name="value"></param>
        public void setRangeValue(string fromRange, string toRange, string value)
        {
            Excel.Range objRng;
            // Writes the same string into every cell of the rectangle between the two addresses.
            objRng = activateSheet.Range[fromRange, toRange];
            objRng.Value = value;
        }
    }
}
