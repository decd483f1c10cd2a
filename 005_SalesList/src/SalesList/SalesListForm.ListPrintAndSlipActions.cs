/*
 * Handles the sales list form's actions: exporting a grouped invoice list to a copy of an Excel
 * template, creating and editing slips through the input form, and deleting checked slips from the
 * database while renaming their files on the NAS folders. Several actions end by calling
 * SearchData. SearchData validates the date ranges, builds fresh search terms, queries the
 * database, expands the rows into _SalesListDatas, and redraws grid_A and the totals. Each
 * database action opens its own DBAccess connection and disconnects in a finally block. The list
 * export reads only what grid_A currently shows, not the database.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;

using CommonClassLib;
using CommonClassLib.Db;
using CommonProcessLib;
using CommonProcessLib.ExcelOutput;

namespace SalesList
{
    public partial class SalesListForm : Form
    {
        /// <summary>
        /// Builds the invoice list workbook from the rows in grid_A. It refuses to run when the
        /// all-currency option is selected or the grid is empty, then asks for a save path and
        /// groups the rows. It copies the template to that path and writes one bordered line per
        /// group. On an exception the book is closed before the message is shown; the Excel object
        /// is released in finally on every path.
        /// </summary>
        private void btn_ListPrint_Click(object sender, EventArgs e)
        {
            // Declared outside the try so the catch and finally blocks can close and release it;
            // it stays null when the failure happens before the workbook is opened.
            ExcelObject excelObj = null;

            try
            {
                String message;
                // Amounts are formatted with the single CultureInfo chosen further down, so a mix
                // of yen and dollar rows cannot be printed in one list.
                if (this.rbn_CurrencyAll.Checked)
                {
                    message = "通貨が「全て」では処理を行えません。" + Environment.NewLine +
                        "「円」か「ドル」のどちらかを指定してください。";
                    this.ShowErrorDialog(message);
                    return;
                }

                if (this.grid_A.Rows.Count == 0)
                {
                    this.ShowErrorDialog("出力するデータが存在しません");
                    return;
                }

                // The template is located relative to the current working directory, so it is
                // found only when the process runs from the folder that contains SalesListExcel.
                String FormatName = Directory.GetCurrentDirectory() + @"\SalesListExcel" + @"\請求書一覧フォーマット.xls";   // フォーマットファイル名

                String SaveFileName = String.Empty;
                // The proposed name is the prefix followed by today's year, month and day joined
                // by underscores, with the .xls extension.
                String defFileName = String.Format("請求書一覧_{0}.xls", DateTime.Now.ToString("yyyy_MM_dd"));

                // SaveFileName is filled through ref; any result other than OK ends the handler
                // before any file is copied.
                DialogResult result = CommonFileDialog.showSaveFileDialog(ref SaveFileName, defFileName, "Excelファイル(*.xls)|*.xls;");
                if (result != DialogResult.OK)
                {
                    return;
                }

                // Groups are kept in first-seen order, which is also the row order of the output
                // sheet.
                List<InvoicesListManagement> dataList = new List<InvoicesListManagement>();

                // Each grid row is matched against the existing groups by billing date, billing
                // name, customer, payment date and currency flag. A matching row adds its amount
                // to that group; otherwise a new group is started from the row. The search is
                // linear, so the work grows with rows times groups.
                foreach (DataGridViewRow row in this.grid_A.Rows)
                {
                    InvoicesListManagement data = null;

                    foreach (InvoicesListManagement d in dataList)
                    {
                        // The key fields are re-read from the row for every group compared; while
                        // the list is still empty the inner loop does not run and the row goes
                        // straight to a new group.
                        DateTime billingDate = DateTime.Parse(row.Cells[this.clm_A_BillingDate.Name].Value.ToString());
                        String billing = row.Cells[this.clm_A_Billing_Name.Name].Value.ToString();
                        String customer = row.Cells[this.clm_A_CustomerName.Name].Value.ToString();
                        DateTime paymentDate = DateTime.Parse(row.Cells[this.clm_A_PaymentDate.Name].Value.ToString());
                        // The cast to int throws if the cell holds a boxed value of another type.
                        // An empty cell is read as 0, the same as when a group is created.
                        object currencyValue = row.Cells[this.clm_CurrencyFlag.Name].Value;
                        int currencyFlag = (currencyValue != null && !string.IsNullOrEmpty(currencyValue.ToString())) ? (int)currencyValue : 0;

                        // CompareTo == 0 compares the full DateTime including the time of day, so
                        // rows on the same date with different times end up in separate groups.
                        if (d.BillingDate.CompareTo(billingDate) == 0 &&
                            d.Billing.Equals(billing) &&
                            d.Customer.Equals(customer) &&
                            d.PaymentDate.CompareTo(paymentDate) == 0 &&
                            d.CurrencyFlag == currencyFlag)
                        {
                            data = d;
                            break;
                        }
                    }

                    // Fields outside the key, such as Sales, RecoveryType, BillingCode, the tax
                    // settings and the document date, are taken from the first row of a group
                    // only. Later rows in the group contribute only amounts.
                    if (data == null)
                    {
                        data = new InvoicesListManagement();
                        dataList.Add(data);

                        data.BillingDate = DateTime.Parse(row.Cells[this.clm_A_BillingDate.Name].Value.ToString());
                        data.Billing = row.Cells[this.clm_A_Billing_Name.Name].Value.ToString();
                        data.Customer = row.Cells[this.clm_A_CustomerName.Name].Value.ToString();
                        data.Sales = row.Cells[this.clm_A_Sales.Name].Value.ToString();
                        data.RecoveryType = row.Cells[this.clm_A_RecoveryType.Name].Value.ToString();
                        data.PaymentDate = DateTime.Parse(row.Cells[this.clm_A_PaymentDate.Name].Value.ToString());
                        data.BillingCode = row.Cells[this.clm_A_Billing_Code.Name].Value.ToString();
                        data.taxationMethod = row.Cells[this.clm_A_TaxationMethod.Name].Value.ToString();
                        // Direct unboxing cast: the cell must hold a boxed int. A null cell or
                        // another numeric type throws and ends the export in the catch block.
                        data.taxCategory = (int)row.Cells[this.clm_A_TaxCategory.Name].Value;
                        data.DeliveryDate = DateTime.Parse(row.Cells[this.clm_A_DocumentDate.Name].Value.ToString());

                        if (row.Cells[this.clm_ExchangeRate.Name].Value != null && !string.IsNullOrEmpty(row.Cells[this.clm_ExchangeRate.Name].Value.ToString()))
                        {
                            data.ExchangeRate = (double)row.Cells[this.clm_ExchangeRate.Name].Value;
                        }
                        else
                        {
                            data.ExchangeRate = null;
                        }
                        
                        // Same empty-to-0 rule as the matching key above, so a group's flag equals
                        // the value that later rows are compared against.
                        if (row.Cells[this.clm_CurrencyFlag.Name].Value != null && !string.IsNullOrEmpty(row.Cells[this.clm_CurrencyFlag.Name].Value.ToString()))
                        {
                            data.CurrencyFlag = (int)row.Cells[this.clm_CurrencyFlag.Name].Value;
                        }
                        else
                        {
                            data.CurrencyFlag = 0;
                        }

                        if (row.Cells[this.clm_ExchangeRate.Name].Value != null
                            && !string.IsNullOrEmpty(row.Cells[this.clm_ExchangeRate.Name].Value.ToString()))
                        {
                            data.ExchangeRate = double.Parse(row.Cells[this.clm_ExchangeRate.Name].Value.ToString());
                        }
                        else
                        {
                            data.ExchangeRate = null;
                        }
                    }

                    // The amount is parsed from the cell text as int. Text with a thousands
                    // separator or a decimal point throws FormatException.
                    data.Amount += int.Parse(row.Cells[this.clm_A_Amount.Name].Value.ToString());

                    // For tax category 3, AmountForTax mirrors the running total and tax is
                    // computed from it later; other categories accumulate the per-row tax from
                    // clm_A_UnitTax. For example, rows of 1000 and 2000 with unit tax 100 and 200
                    // give Amount 3000 and AmountForTax 300 for another category, but AmountForTax
                    // 3000 for category 3.
                    if (data.taxCategory == 3)
                    {
                        data.AmountForTax = data.Amount;
                    }
                    else
                    {
                        data.AmountForTax += double.Parse(row.Cells[this.clm_A_UnitTax.Name].Value.ToString());
                    }
                }

                // The all-currency case has already returned, so one of these buttons is normally
                // checked. If neither is, ci stays null and ToString("C0", null) falls back to the
                // current culture.
                CultureInfo ci = null;
                if (this.rbn_CurrencyEn.Checked)
                {
                    ci = CommonConstantClass.EnCultureInfo;
                }
                else if (this.rbn_CurrencyDol.Checked)
                {
                    ci = CommonConstantClass.DolCultureInfo;
                }

                // Excelブックを開く
                System.IO.File.Copy(FormatName, SaveFileName, true);

                // Output starts at ListPrintingStartPosX / ListPrintingStartPosY; each group takes
                // one sheet row, and the nine values go in columns start through start+8.
                int col = ListPrintingStartPosX;
                int row_ = ListPrintingStartPosY;

                excelObj = new ExcelObject(false, false, SaveFileName);

                int RecordCount = dataList.Count;

                int irow;
                for (irow = 0; irow < RecordCount; irow++)
                {
                    // Draws a line across the nine columns of the current row before its cells are
                    // filled.
                    excelObj.SetLine(col, row_ + irow, col + 8, row_ + irow);

                    InvoicesListManagement data = dataList[irow];
                    excelObj.SetTextForRange(col, row_ + irow, col, row_ + irow, data.BillingCode);
                    excelObj.SetTextForRange(col + 1, row_ + irow, col + 1, row_ + irow, data.Billing);
                    excelObj.SetTextForRange(col + 2, row_ + irow, col + 2, row_ + irow, data.Customer);
                    // "C0" adds the culture's currency symbol and shows no decimals, so the amount
                    // is rounded for display only.
                    excelObj.SetTextForRange(col + 3, row_ + irow, col + 3, row_ + irow, data.Amount.ToString("C0", ci));

                    // A taxationMethod of "3" prints a dash in the tax column instead of a figure.
                    if (data.taxationMethod.Equals("3"))
                    {
                        excelObj.SetTextForRange(col + 4, row_ + irow, col + 4, row_ + irow, "-");
                    }
                    else
                    {
                        double unitTax = 0;

                        // For category 3 the tax table is looked up by the group's delivery date
                        // through getTaxTableData, which opens its own connection for each such
                        // group. getAmountTaxIncluded is then applied to AmountForTax, which here
                        // equals the group total.
                        if (data.taxCategory == 3)
                        {
                            SalesListDatas salesListDatas = new SalesListDatas();
                            salesListDatas.DeliveryDate = data.DeliveryDate;
                            this.getTaxTableData(salesListDatas);
                            unitTax = salesListDatas._consumptionTaxTableData.getAmountTaxIncluded(data.AmountForTax);
                        }
                        else
                        {
                            // Other categories print the accumulated per-row tax as it is.
                            unitTax = data.AmountForTax;
                        }
                        
                        excelObj.SetTextForRange(col + 4, row_ + irow, col + 4, row_ + irow, unitTax.ToString("C0", ci));
                    }

                    // Dates are written with DateTime.ToString() in the current culture, time part
                    // included.
                    excelObj.SetTextForRange(col + 5, row_ + irow, col + 5, row_ + irow, data.BillingDate.ToString());
                    excelObj.SetTextForRange(col + 6, row_ + irow, col + 6, row_ + irow, data.PaymentDate.ToString());
                    excelObj.SetTextForRange(col + 7, row_ + irow, col + 7, row_ + irow, data.Sales);
                    excelObj.SetTextForRange(col + 8, row_ + irow, col + 8, row_ + irow, data.RecoveryType);
                }

                // Saves the copied file and then shows Excel to the user; Release in finally still
                // runs afterwards on this successful path.
                excelObj.ExcelSave();
                excelObj.Visible(true);
            }
            catch (Exception ex)
            {
                if (excelObj != null)
                {
                    excelObj.CloseBook();
                }
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (excelObj != null)
                {
                    excelObj.Release();
                }
            }
        }

        /// <summary>
        /// Opens the sales input form modally for a new slip; the list is not searched again when
        /// it closes.
        /// </summary>
        private void btn_New_Click(object sender, EventArgs e)
        {
            SalesInput.SalesInputForm frmInput = new SalesInput.SalesInputForm();
            frmInput.ShowDialog();
        }

        /// <summary>
        /// Looks up invoice management rows for the given slip numbers and replaces the caller's
        /// dataRow with the result. It returns OK at once when none are found. Otherwise it asks
        /// whether to continue and returns the user's OK or Cancel.
        /// </summary>
        private DialogResult check出力済みの請求書(DBAccess db, List<int> SlipNums, ref DataRowCollection dataRow)
        {
            DialogResult result = DialogResult.Cancel;

            dataRow = db.Select請求書管理テーブルFor請求書番号(SlipNums.ToArray());

            if (dataRow.Count != 0)
            {
                String msg = "選択された項目の中に既に出力済みの請求書が有りますが、処理を継続しますか？" + Environment.NewLine +
                        "出力済み対象の請求書は以下になります。";

                foreach (DataRow row in dataRow)
                {
                    // Each found row adds a line break and a bullet before its invoice number, so
                    // the numbers appear one per line under the two header lines.
                    msg += String.Format("{0}・{1}", Environment.NewLine, row["請求書番号"]);
                }
                result = MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question);
            }
            else
            {
                result = DialogResult.OK;
            }
            return result;
        }

        /// <summary>
        /// Deletes the slips checked in grid_A. It requires loaded data and at least one checked
        /// entry, asks for confirmation, and collects slip numbers through getGridCheckDatas. It
        /// then warns about invoices already output, deletes each slip's rows inside a transaction,
        /// renames matching NAS files, commits and searches again.
        /// </summary>
        private void btn_Delete_Click(object sender, EventArgs e)
        {
            DBAccess dbAccess = null;

            try
            {
                if (this._SalesListDatas == null ||
                    this._SalesListDatas.Count == 0)
                {
                    this.ShowErrorDialog("削除するデータが存在しません");
                    return;
                }

                // This loop only tells whether any in-memory entry is checked; the deletion loop
                // further down picks slips from the grid's check column instead.
                bool isCheck = false;
                foreach (String slipNum in this._SalesListDatas.Keys)
                {
                    SalesListDatas datas = this._SalesListDatas[slipNum];
                    if (datas.isCheck)
                    {
                        isCheck = true;
                        break;
                    }
                }

                List<SalesListDatas> deleteDatas = new List<SalesListDatas>();

                foreach (String slipNum in this._SalesListDatas.Keys)
                {
                    SalesListDatas datas = this._SalesListDatas[slipNum];
                    if (datas.isCheck)
                    {
                        deleteDatas.Add(datas);
                    }
                }

                if (!isCheck)
                {
                    this.ShowErrorDialog("削除するデータが存在しません");
                    return;
                }

                DialogResult result = MessageBox.Show("選択したデータを削除しますか？", Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question);
                if (result == DialogResult.Cancel)
                {
                    return;
                }

                dbAccess = new DBAccess(Globals.InitParam);
                dbAccess.Connect();
                List<int> SlipNums = null;
                DataRowCollection dataRow = null;
                // A null result from getGridCheckDatas stops the deletion here; the connection
                // opened above is still closed by the finally block.
                SlipNums = this.getGridCheckDatas(dbAccess, ref dataRow);
                if (SlipNums == null)
                {
                    return;
                }

                // The dataRow filled by getGridCheckDatas is replaced inside check出力済みの請求書 by the
                // invoice lookup.
                DialogResult result2 = this.check出力済みの請求書(dbAccess, SlipNums, ref dataRow);
                if (result2 == DialogResult.Cancel)
                {
                    return;
                }

                // The transaction begins only after both prompts, so cancelling either one leaves
                // the database untouched.
                dbAccess.Transaction();

                // File information is read before each slip's rows are deleted and kept per slip.
                // The NAS renames run after all deletes and still need the customer name, dates,
                // statuses and invoice number.
                List<DataRowCollection> fileIndexRows = new List<DataRowCollection>();
                foreach (DataGridViewRow row in this.grid_A.Rows)
                {
                    // A cell counts as checked only when its text is exactly "True", the string
                    // form of a boxed true.
                    if (row.Cells[this.clm_A_Check.Name].Value != null && row.Cells[this.clm_A_Check.Name].Value.ToString().Equals("True"))
                    {
                        int deliveryNo = int.Parse(row.Cells[this.clm_A_DeliveryNo.Name].Value.ToString());

                        // 納品書ファイル管理テーブルから取得
                        DataRowCollection rows = dbAccess.Select納品書ファイル情報(deliveryNo);
                        fileIndexRows.Add(rows);

                        // 売上管理テーブル削除
                        dbAccess.Delete売上管理テーブルFrom伝票番号(deliveryNo);

                        // 売上明細テーブル削除
                        dbAccess.Delete売上明細テーブルFrom伝票番号(deliveryNo);

                        // 請求書管理テーブル削除
                        dbAccess.Delete請求書管理テーブルFrom伝票番号(deliveryNo);

                        // 売上詳細マスターFor売上id
                        DataRowCollection salesMasterRows = dbAccess.Select売上マスターFor伝票番号(deliveryNo);
                        // Detail master rows are deleted by 売上id before the master rows
                        // themselves, so the ids are read while the master rows still exist.
                        foreach (DataRow salesMasterRow in salesMasterRows)
                        {
                            int uriageId = (int)salesMasterRow["売上id"];
                            dbAccess.Delete売上詳細マスターFor売上id(uriageId);
                        }

                        //売上マスター削除
                        dbAccess.Delete売上マスターFor伝票番号(deliveryNo);

                        // Removes the matching entry from _SalesListDatas by SlipNum. The break
                        // leaves the key enumeration right after Remove, so the collection is not
                        // enumerated again once it has changed.
                        foreach (string Key in this._SalesListDatas.Keys)
                        {
                            SalesListDatas searchData = this._SalesListDatas[Key];
                            if (deliveryNo == searchData.SlipNum)
                            {
                                this._SalesListDatas.Remove(Key);
                                break;
                            }
                        }
                    }
                }

                // ファイル名の取得
                #region NAS
                foreach (DataRowCollection slipRows in fileIndexRows)
                {
                    //納品書
                    foreach (DataRow row in slipRows)
                    {
                        // The delivery slip file name is rebuilt from the stored row: slip number,
                        // customer name, slip date as yyyyMMdd, registration kind and send mark.
                        // For example, slip 120 with both status values not equal to 1 gives
                        // 120_<name>_<yyyyMMdd>_お客様登録_×.xls.
                        String registrationKind = string.Empty;
                        String customerName = row["請求先名"].ToString();
                        int slipNum = (int)row["伝票番号"];
                        int registStatus = (int)row["登録状態"];
                        // Only status 1 maps to 原価登録; any other value, 0 included, maps to お客様登録.
                        // The send status below follows the same rule for ◯ and ×.
                        if (registStatus == 1)
                        {
                            registrationKind = "原価登録";
                        }
                        else
                        {
                            registrationKind = "お客様登録";
                        }

                        int sendStatus = (int)row["送付状態"];
                        String sendMail = string.Empty;
                        if (sendStatus == 1)
                        {
                            sendMail = "◯";
                        }
                        else
                        {
                            sendMail = "×";
                        }

                        DateTime salesDate = (DateTime)row["伝票日付"];
                        // 納品書
                        String delFileName = string.Format("{0}_{1}_{2}_{3}_{4}.xls", slipNum, customerName, salesDate.ToString("yyyyMMdd"), registrationKind, sendMail);

                        /*フォルダ検索対象パス */
                        String targetPath = CommonClassLib.Globals.InitParam.NAS.GeneralAffairsPath;

                        // When the general affairs folder does not exist, the delivery file is
                        // left alone and no message is shown.
                        if (Directory.Exists(targetPath))
                        {
                            // All subfolders are searched for the exact name. Only the first match
                            // is renamed, in its own folder, with a deletion marker and the
                            // current yyMMdd and HHmmss in front of the old name.
                            string[] delFileFullPath = System.IO.Directory.GetFiles(targetPath, delFileName, System.IO.SearchOption.AllDirectories);

                            if (delFileFullPath != null && delFileFullPath.Length > 0)
                            {
                                // リネーム
                                string deletedFileName = string.Format("【削除_{0} {1}】{2}", DateTime.Now.ToString("yyMMdd"), DateTime.Now.ToString("HHmmss"), delFileName);
                                string deletedFilePath = string.Format(@"{0}\{1}", Path.GetDirectoryName(delFileFullPath[0]), deletedFileName);
                                File.Move(delFileFullPath[0], deletedFilePath);
                            }
                        }

                        // 請求書
                        String billNumber = row["請求書番号"].ToString();
                        // A slip with no invoice number has no invoice file to rename.
                        if (!string.IsNullOrEmpty(billNumber))
                        {
                            // 請求日 is parsed from its text using the current culture.
                            DateTime billDate = DateTime.Parse(row["請求日"].ToString());
                            int year = billDate.Year;
                            int month = billDate.Month;

                            // Unlike the delivery file, a missing bill folder shows an error
                            // message. The loop still continues and the transaction is still
                            // committed.
                            if (Directory.Exists(CommonClassLib.Globals.InitParam.NAS.BillPath))
                            {
                                Directory.CreateDirectory(CommonClassLib.Globals.InitParam.NAS.BillPath);

                                /* 拡張子除外ファイル名パターン */
                                string projectFilePatern = String.Format("{0}_{1}_{2}*.xls", billNumber, customerName, billDate.ToString("yyyyMMdd"));

                                /*ファイル名の検索*/
                                string[] SearchFile = System.IO.Directory.GetFiles(CommonClassLib.Globals.InitParam.NAS.BillPath, projectFilePatern, System.IO.SearchOption.AllDirectories);

                                // Only the first file matching billNumber_customer_yyyyMMdd*.xls
                                // is moved; any further matches stay where they are.
                                if (SearchFile.Length != 0)
                                {
                                    // リネーム
                                    string dirName = CommonClassLib.Globals.InitParam.NAS.BillPath;
                                    // The destination is BillPath plus ManagerFormatPath, filled
                                    // with getTargetDateYear's result and the bill date's calendar
                                    // year and month. The folder is created if missing, and the
                                    // file is moved into it with a 削除_ prefix.
                                    dirName += string.Format(CommonClassLib.Globals.InitParam.NAS.ManagerFormatPath,
                                        CommonConstantClass.getTargetDateYear(billDate), year, month);
                                    Directory.CreateDirectory(dirName);

                                    /* 一時保管ファイル名 */
                                    string tempFile = Path.GetFileName(SearchFile[0]);

                                    //リネーム ファイルパス_削除xxxx.xls
                                    dirName += string.Format(@"\削除_{0}", tempFile);
                                    // File.Move throws when the target name already exists, which
                                    // sends control to the catch. Rollback there undoes only
                                    // database work, so files renamed in earlier iterations keep
                                    // their new names.
                                    File.Move(SearchFile[0], dirName);
                                }
                            }
                            else
                            {
                                string msg = string.Format("{0}への接続に失敗しました。ファイルの削除リネームを行えませんでした。", CommonClassLib.Globals.InitParam.NAS.BillPath);
                                MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
                            }
                        }
                    }
                }
                #endregion

                // Commit follows all renames, so a file error can still roll back the deletes.
                // SearchData then reloads grid_A and _SalesListDatas from the database.
                dbAccess.Commit();

                this.SearchData();
            }
            catch (Exception ex)
            {
                if (dbAccess != null)
                {
                    dbAccess.Rollback();
                }
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (dbAccess != null)
                {
                    dbAccess.Disconnect();
                }
            }
        }

        /// <summary>
        /// Removes the grid's current row after checking that the grid has rows and a current row
        /// exists; only the grid changes, not the database.
        /// </summary>
        private void deleteGridRow(DataGridView grid)
        {
            if (grid.Rows.Count == 0)
            {
                MessageBox.Show("削除対象のデータが存在しません"
                      , Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            DataGridViewRow selected = grid.CurrentRow;
            if (selected == null)
            {
                MessageBox.Show("削除対象のデータを選択して下さい"
                    , Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            grid.Rows.RemoveAt(selected.Index);
        }
        /// <summary>
        /// Performs the same checks and removal as deleteGridRow.
        /// </summary>
        private void deleteGridRow2(DataGridView grid)
        {
            if (grid.Rows.Count == 0)
            {
                MessageBox.Show("削除対象のデータが存在しません"
                      , Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            DataGridViewRow selected = grid.CurrentRow;
            if (selected == null)
            {
                MessageBox.Show("削除対象のデータを選択して下さい"
                    , Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            grid.Rows.RemoveAt(selected.Index);
        }

        /// <summary>
        /// Wraps showSalesInputForm so that an exception rethrown from it is shown as a message
        /// inside the handler.
        /// </summary>
        private void btn_Edit_Click(object sender, EventArgs e)
        {
            try
            {
                this.showSalesInputForm();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// Opens the input form for the slip under the grid's current cell, asking first when an
        /// invoice already exists for it. After an OK result the list is searched again. The grid
        /// then scrolls to and selects the row whose delivery number matches the edited slip
        /// number.
        /// </summary>
        private void showSalesInputForm()
        {
            DBAccess dbAccess = null;
            DialogResult result = DialogResult.Cancel;
            try
            {
                if (this.grid_A.CurrentCell == null)
                {
                    this.ShowErrorDialog("編集するデータを選択して下さい");
                    return;
                }

                SalesInput.SalesInputForm frmInput = new SalesInput.SalesInputForm();

                int slipNum = 0;
                // The slip number comes from the clm_A_SlipNum text and must parse as int. The row
                // is taken from CurrentCell.RowIndex, not from the selected rows.
                slipNum = int.Parse(this.grid_A.Rows[this.grid_A.CurrentCell.RowIndex].Cells[this.clm_A_SlipNum.Name].Value.ToString());

                dbAccess = new DBAccess(Globals.InitParam);
                dbAccess.Connect();

                List<int> SlipNums = new List<int>();
                SlipNums.Add(slipNum);

                DataRowCollection dataRow = dbAccess.Select請求書管理テーブルFor請求書番号(SlipNums.ToArray());

                if (dataRow.Count != 0)
                {
                    String msg = "既に請求書発行を行なっています" + Environment.NewLine +
                            "編集しますか？";
                    result = MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Information);
                }
                else
                {
                    result = DialogResult.OK;
                }

                if (result == DialogResult.Cancel)
                {
                    return;
                }

                // The connection opened above stays open while the dialog is shown and is closed
                // only in finally.
                result = frmInput.ShowDialog(slipNum);

                if (result == DialogResult.OK)
                {
                    this.SearchData();

                    // Rows are matched by clm_A_DeliveryNo text against slipNum; a row whose
                    // delivery number cell is null never matches. With no match, nothing is
                    // scrolled or selected.
                    foreach (DataGridViewRow row in this.grid_A.Rows)
                    {
                        String gridSlipNum = string.Empty;
                        if (row.Cells[this.clm_A_DeliveryNo.Name].Value != null)
                        {
                            gridSlipNum = row.Cells[this.clm_A_DeliveryNo.Name].Value.ToString();
                        }
                        
                        if (gridSlipNum.Equals(slipNum.ToString()))
                        {
                            this.grid_A.FirstDisplayedScrollingRowIndex = row.Index;
                            row.Selected = true;
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                if (dbAccess != null)
                {
                    dbAccess.Disconnect();
                }
            }
        }

        private void btn_Cancel_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Checks three From/To ranges: document date, cutoff date and recovery date. A range fails
        /// only when both ends are set and the start is later than the end; a missing end passes.
        /// The first failing range shows its message and returns false, so the later ranges are not
        /// checked.
        /// </summary>
        private bool checkSearchData()
        {
            if (this.dtp_StartDocumentDate.Value != null && this.dtp_EndDocumentDate.Value != null)
            {
                if (this.dtp_StartDocumentDate.Value.Value.CompareTo(this.dtp_EndDocumentDate.Value.Value) > 0)
                {
                    this.ShowErrorDialog("納品書発行日付の終了日付が開始日付よりも若いです");
                    return false;
                }
            }

            if (this.dtp_StartCutoffDate.Value != null && this.dtp_EndCutoffDate.Value != null)
            {
                if (this.dtp_StartCutoffDate.Value.Value.CompareTo(this.dtp_EndCutoffDate.Value.Value) > 0)
                {
                    this.ShowErrorDialog("請求予定日の終了日付が開始日付よりも若いです");
                    return false;
                }
            }

            if (this.dtp_StartDateRecovery.Value != null && this.dtp_EndDateRecovery.Value != null)
            {
                if (this.dtp_StartDateRecovery.Value.Value.CompareTo(this.dtp_EndDateRecovery.Value.Value) > 0)
                {
                    this.ShowErrorDialog("入金予定日の終了日付が開始日付よりも若いです");
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Shared error box with the application name as title and the Hand icon, used by the
        /// handlers above.
        /// </summary>
        private void ShowErrorDialog(String msg)
        {
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
        }

        /// <summary>
        /// Validates the ranges and returns quietly when they fail, then rebuilds the search terms.
        /// It enables btn_InvoicePrint and btn_YayoiExport only when rbt_Send is checked. Finally
        /// it runs the query, expands the rows into _SalesListDatas, fills grid_A, restores the
        /// sort, updates the totals and reports an empty result.
        /// </summary>
        private void SearchData()
        {
            DBAccess dbAccess = null;

            try
            {
                bool result = this.checkSearchData();
                if (!result)
                {
                    return;
                }

                // _searchData is replaced before set売上一覧画面検索条件 fills it from the controls, so
                // terms from an earlier search are not carried over.
                this._searchData = new SalesListDataForTerms();
                this.set売上一覧画面検索条件();
                if (this.rbt_Send.Checked)
                {
                    this.btn_InvoicePrint.Enabled = true;
                    this.btn_YayoiExport.Enabled = true;
                }
                else
                {
                    this.btn_InvoicePrint.Enabled = false;
                    this.btn_YayoiExport.Enabled = false;
                }

                dbAccess = new DBAccess(Globals.InitParam);
                dbAccess.Connect();

                // The .Value reads on InvoicingState, DeletedIncluding, PrivateVoucher and
                // Currency need those terms to have been set; a null there throws
                // InvalidOperationException.
                DataRowCollection searchDataRow = dbAccess.Select売上一覧画面検索(_searchData.SlipNum, _searchData.Customer, _searchData.StartDocumentDate,
                    _searchData.EndDocumentDate, _searchData.StartCutoffDate, _searchData.EndCutoffDate, _searchData.StartDateRecovery, _searchData.EndDateRecovery, _searchData.InputState, _searchData.InstructionsNo, _searchData.EstimatedNum,
                    _searchData.InvoicingState.Value, _searchData.InvoiceNumber,
                    _searchData.DeletedIncluding.Value, _searchData.PrivateVoucher.Value, _searchData.Currency.Value, _searchData.RegistrationStatus, _searchData.SendStatus);

                // When deleted rows are excluded, the no-delete expansion is used and
                // checkValidFalgForClaimNoSetNull recomputes the totals. Otherwise the totals of
                // every entry are recomputed here.
                if (this.rbd_DeleteNotInclude.Checked)
                {
                    expansionSearchDataForNoDeleteOnly(searchDataRow);

                    checkValidFalgForClaimNoSetNull();
                }
                else
                {
                    this.expansionSearchData(searchDataRow);

                    foreach (String key in this._SalesListDatas.Keys)
                    {
                        SalesListDatas datas = (SalesListDatas)this._SalesListDatas[key];

                        datas.getTotalAmountForNewSlipNum();
                        datas.getTotalAmountTaxForNewSlipNum();

                    }
                }

                this.setGrid_A_Data();

                // oldSortedColumn and SortedColumn are read at the same point. The condition
                // therefore holds whenever the grid has a sorted column, and the grid is sorted
                // again by that column in its current order.
                DataGridViewColumn oldSortedColumn = grid_A.SortedColumn;
                ListSortDirection sortDirection = ListSortDirection.Ascending;

                if (this.grid_A.SortedColumn != null
                 && this.grid_A.SortedColumn.Equals(oldSortedColumn))
                {
                    if (this.grid_A.SortOrder == SortOrder.Ascending)
                    {
                        sortDirection = ListSortDirection.Ascending;
                    }
                    else
                    {
                        sortDirection = ListSortDirection.Descending;
                    }
                    this.grid_A.Sort(oldSortedColumn, sortDirection);
                }

                // Totals follow the rbn_ChangeA / rbn_ChangeB option; when neither is checked no
                // total is updated.
                if (this.rbn_ChangeA.Checked)
                {
                    this.setTotalAmountA();
                }
                else if (this.rbn_ChangeB.Checked)
                {
                    this.setTotalAmountB();
                }

                // The count is of the raw query rows, taken before they were expanded into
                // _SalesListDatas.
                if (searchDataRow.Count == 0)
                {
                    String msg = "検索条件に該当するデータは見つかりませんでした。";
                    MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // Reached on success, early return and exception alike; after a failed range check
                // dbAccess is still null and nothing is disconnected.
                if (dbAccess != null)
                {
                    dbAccess.Disconnect();
                }
            }
        }

        /// <summary>
        /// Runs the search and shows any exception from it in the error box.
        /// </summary>
        private void btn_Search_Click(object sender, EventArgs e)
        {
            try
            {
                this.SearchData();
            }
            catch (Exception ex)
            {
                ShowErrorDialog(ex.Message);
            }
        }

        /// <summary>
        /// For each entry, looks for a detail whose ValidFlag is "1" and recomputes the totals in
        /// every case. When no detail is valid, every detail's ClaimNo becomes an empty string. For
        /// example, an entry whose details all have ValidFlag "0" keeps its totals but loses its
        /// claim numbers.
        /// </summary>
        private void checkValidFalgForClaimNoSetNull()
        {
            foreach (String key in this._SalesListDatas.Keys)
            {
                SalesListDatas datas = (SalesListDatas)this._SalesListDatas[key];

                bool result = false;
                foreach (SalesListData data in datas.data)
                {
                    if (data.ValidFlag.Equals("1"))
                    {
                        result = true;
                        break;
                    }
                }


                datas.getTotalAmountForNewSlipNum();
                datas.getTotalAmountTaxForNewSlipNum();


                if (!result)
                {
                    foreach (SalesListData data in datas.data)
                    {
                        data.ClaimNo = String.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Loads the tax row for salesListDatas.DeliveryDate and stores its three values in a new
        /// ConsumptionTaxTableData on that object. DeliveryDate must be set, since .Value throws on
        /// null. An empty result raises an Exception with a message, and only the first returned
        /// row is used. The connection is closed in finally.
        /// </summary>
        private void getTaxTableData(SalesListDatas salesListDatas)
        {
            DBAccess dbAccess = null;
            try
            {
                SalesInput.ConsumptionTaxTableData tax = new SalesInput.ConsumptionTaxTableData();

                dbAccess = new DBAccess(Globals.InitParam);
                dbAccess.Connect();

                DataRowCollection rows21 = dbAccess.Select消費税テーブル(salesListDatas.DeliveryDate.Value);

                if (rows21.Count == 0)
                {
                    throw new Exception("登録された伝票日付に該当する消費税が見つかりませんでした");
                }

                DataRow row20 = rows21[0];

                // The casts require each of these columns to hold a decimal value; any other type
                // throws.
                tax.消費税 = (decimal)row20["消費税"];
                tax.税率 = (decimal)row20["税率"];
                tax.税 = (decimal)row20["税"];

                salesListDatas._consumptionTaxTableData = tax;
            }
            catch (Exception e)
            {
                throw e;
            }
            finally
            {
                if (dbAccess != null)
                {
                    dbAccess.Disconnect();
                }
            }
        }

        /// <summary>
        /// Returns the unit name for salesListData.Unit by looking up its integer code in _単位データ.
        /// An empty unit, or a code with no row, gives an empty string; non-numeric text throws
        /// FormatException from int.Parse.
        /// </summary>
        private String get単位(SalesListData salesListData)
        {
            DataRow row = null;
            String name = string.Empty;

            if (!string.IsNullOrEmpty(salesListData.Unit))
            {
                row = this._単位データ.Find(int.Parse(salesListData.Unit));

                if (row == null)
                {
                    name = string.Empty;
                }
                else
                {
                    name = row["名称"].ToString();
                }
            }
            return name;
        }
    }
}
