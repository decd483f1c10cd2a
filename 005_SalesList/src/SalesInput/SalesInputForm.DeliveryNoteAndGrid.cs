/*
 * Builds a delivery note workbook and handles editing of the item grid on the sales input form.
 * printingInvoice copies an Excel template to a year/month folder on the NAS, or to a local folder
 * when the NAS root is missing. It then fills the address block, the header cells and one
 * worksheet row per grid row, copying a sheet whenever a page fills, and ends with the discount,
 * tax and total cells before it protects, saves and shows the book. While a cell is edited,
 * grid_EditingControlShowing attaches the digit filters and the byte-length limiter to the editing
 * control, grid_CellEnter sets the IME mode, and grid_CellFormatting turns stored strings into
 * numbers or combo display names. setGridClmDetail turns a detail text or numeric ID into a combo
 * Value, and adds a provisional row through newDataDetailTable when the table lacks one.
 */
using System;
using System.Data;
using System.Linq;
using System.IO;
using System.Globalization;
using System.Windows.Forms;
using System.Text;
using CommonControlsLib.Controls;
using DatType.MasterCustomerReg;
using MasutaMentenansu;
using CommonProcessLib;
using static CommonClassLib.Globals;
using CommonProcessLib.ExcelOutput;


namespace SalesInput
{
    public partial class SalesInputForm : System.Windows.Forms.Form
    {
        /// <summary>
        /// 納品書デザイン印刷処理
        /// </summary>
        private void printingInvoice()
        {
            // The template name, the culture and the output file name are all chosen together by
            // the language radio button below, so all three always follow one layout.
            string FileTemplateName = string.Empty;
            //出力ファイル名
            string outputFileName = string.Empty;

            CultureInfo tempCultureInfo = null;

            // The date picker holds a nullable value, so .Value.Value needs a date to be set; the
            // result is the yyyyMMdd part of the file name.
            string documentDate = dtp_DocumentDate.Value.Value.ToString("yyyyMMdd");


            string SalesRep = string.Empty;
            string IsSend = string.Empty;

            // Both labels set here only go into the output file name, so the two registration
            // modes and sent or unsent slips get distinct file names.
            if (rbt_Real.Checked)
            {
                SalesRep = "原価登録";
            }
            else
            {
                SalesRep = "お客様登録";
            }



            // The circle or cross mark is the last part of the file name, just before the
            // extension.
            if (rbt_Send.Checked)
            {
                IsSend = "◯";
            }
            else
            {
                IsSend = "×";
            }



            //英文・和文選択
            if (rbn_En.Checked == true)
            {
                // English layout: the file name has five parts, slip number, billing name,
                // yyyyMMdd date, registration label and send mark, as in
                // {slip}_{billing}_{date}_{label}_{mark}.xls. Amounts later use EnCultureInfo.
                FileTemplateName = DELIVERY_EN_FileTemplateName;
                tempCultureInfo = CommonConstantClass.EnCultureInfo;
                outputFileName = string.Format("{0}_{1}_{2}_{3}_{4}.xls", tbx_SlipNum.Text, cmb_Billing.SelectedItem.Name, documentDate, SalesRep, IsSend);
            }
            else
            {
                // The other layout uses its own template and DolCultureInfo, and its file name
                // carries "English" before the extension; the other parts are the same.
                FileTemplateName = DELIVERY_DOL_FileTemplateName;
                tempCultureInfo = CommonConstantClass.DolCultureInfo;
                outputFileName = string.Format("{0}_{1}_{2}_{3}_{4}English.xls", tbx_SlipNum.Text, cmb_Billing.SelectedItem.Name, documentDate, SalesRep, IsSend);
            }


            //テンプレートファイル
            string templateFile = Directory.GetCurrentDirectory() + "\\SalesInputExcel\\" + FileTemplateName;

            //Excel出力ファイル

            DateTime CalenderDate = (DateTime)dtp_DocumentDate.Value;

            int CalenderyYear = CalenderDate.Year;
            int CalenderMonth = CalenderDate.Month;

            // The path built here from NETWORK_FILE_PATH is replaced a few lines below, so the
            // folder actually used comes from InitParam.NAS.
            string KikakuPath = string.Format(NETWORK_FILE_PATH
                                , CommonProcessLib.CommonConstantClass.getTargetDateYear(CalenderDate), CalenderyYear, CalenderMonth);
            {
                KikakuPath = KikakuPath + string.Format(@"\{0}", KikakuPath, outputFileName);
            }
            
            //設計部NASパスを使う場合のパス指定部分
            KikakuPath = InitParam.NAS.GeneralAffairsPath;
            // The folder is GeneralAffairsPath plus ManagerFormatPath filled with the year from
            // getTargetDateYear, the calendar year and the month of the document date, so all
            // notes of one month share one folder.
            KikakuPath += string.Format(InitParam.NAS.ManagerFormatPath, CommonConstantClass.getTargetDateYear(CalenderDate), CalenderyYear, CalenderMonth);

            // Only the root share is tested. When it exists, the month folder is created if needed
            // (CreateDirectory does nothing for a folder that already exists) and the file name is
            // appended.
            if (Directory.Exists(InitParam.NAS.GeneralAffairsPath))
            {
                Directory.CreateDirectory(KikakuPath);
                KikakuPath = KikakuPath + string.Format(@"\{0}", outputFileName);
            }
            else
            {
                // Fallback: the user is told the share is missing and where the file goes, and the
                // file is written under LOCAL_DIRECTORY_SLIP_PATH below the current directory.
                string CurrentPath = Directory.GetCurrentDirectory();
                string LocalPath = string.Format("{0}{1}"
                                    , CommonConstantClass.LOCAL_DIRECTORY_SLIP_PATH, outputFileName);
                string LocalFolder = string.Format(@"{0}\{1}"
                                    , CurrentPath, CommonConstantClass.LOCAL_DIRECTORY_SLIP_PATH);
                string LocalFullPath = CurrentPath + LocalPath;

                string Message = InitParam.NAS.GeneralAffairsPath + "は存在しません" + "\n" +
                                                    "ファイル" + Environment.NewLine +
                                                    outputFileName + "は" + LocalFolder + "に出力しています";
                Message = string.Format(Message);

                System.Windows.Forms.MessageBox.Show(Message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);

                Directory.CreateDirectory(CurrentPath + CommonConstantClass.LOCAL_DIRECTORY_SLIP_PATH);
                KikakuPath = LocalFullPath;
            }

            // Any earlier file with the same name is overwritten, so printing the same slip again
            // with the same inputs replaces the first output. This copy and the path steps sit
            // outside the try block, so their exceptions leave this method.
            File.Copy(templateFile, KikakuPath, true);

            // Declared outside the try block so that the catch can close the book and the finally
            // can release it when a later step throws.
            ExcelObject xls = null;

            try
            {

                //オブジェクトインスタンス生成
                xls = new ExcelObject(false, false, KikakuPath);

                int GridRowCnt = grid.Rows.Count;
                // The last grid row is left out of the count, so the loop never prints it and the
                // discount logic measures pages without it.
                GridRowCnt--;
                
                int RowCnt = 0; //出力行カウンタ

                // PrintRow is the first detail row of the current sheet and RowCnt is the offset
                // inside that sheet; each cell goes to row PrintRow + RowCnt.
                int PrintRow = InvoicePrintingStartRow;
                
                int SheetCount = 0;

                int address;

                // English layout: rows 2 and 3 of AddressCol hold the post code and the first
                // address line. Address2 takes row 4 only when it is present, and the company name
                // with its title goes on the next free row, which is 4 or 5.
                if (rbn_En.Checked == true)
                {
                    address = AddressCol; //宛先位置

                    xls.SetTextForRange(address, 2, address, 2, _billingMasterData.PostCode);
                    xls.SetTextForRange(address, 3, address, 3, _billingMasterData.Address1);
                    address = 4;
                    if (!string.IsNullOrEmpty(_billingMasterData.Address2))
                    {
                        xls.SetTextForRange(AddressCol, address, AddressCol, address, _billingMasterData.Address2);
                        address++;
                    }

                    string customerComName = cmb_Billing.SelectedItem.Name;
                    string customerTitle = string.Empty;

                    // changeCompanyAcronym rewrites the selected billing name before it is
                    // printed; both layouts call it.
                    customerComName = CommonProcessLib.CommonConstantClass.changeCompanyAcronym(customerComName);

                    if (rbn_En.Checked == true)
                    {
                        customerTitle = _MasterCustomerRegData.Title;
                    }

                    // The title comes from the customer master record, which gives "{name}
                    // {title}".
                    customerComName = string.Format("{0} {1}", customerComName, customerTitle);
                    
                    xls.SetTextForRange(AddressCol, address, AddressCol, address, customerComName);

                }
                else //和文
                {
                    // Other layout: the name goes in row 2, the first address line in row 3 and
                    // Address2 in row 4 when present. The post code and country follow on the next
                    // rows, so they move down one row when Address2 is present.
                    string customerComName = cmb_Billing.SelectedItem.Name;

                    string customerTitle = string.Empty;
                    customerComName = CommonProcessLib.CommonConstantClass.changeCompanyAcronym(customerComName);
                    
                    customerComName = string.Format("{0} {1}", customerComName, customerTitle);
                    
                    address = 2;
                    xls.SetTextForRange(AddressCol, address, AddressCol, address, customerComName);
                    address++;
                    xls.SetTextForRange(AddressCol, address, AddressCol, address, _billingMasterData.Address1);

                    address = 4;
                    // The leading apostrophe makes Excel keep the post code as text rather than
                    // converting it to a number.
                    string postFormat = string.Format("'{0}", _billingMasterData.PostCode); ;
                    if (!string.IsNullOrEmpty(_billingMasterData.Address2))
                    {
                        xls.SetTextForRange(AddressCol, address, AddressCol, address, _billingMasterData.Address2);
                        address++;
                    }
                    xls.SetTextForRange(AddressCol, address, AddressCol, address, postFormat);
                    address++;
                    xls.SetTextForRange(AddressCol, address, AddressCol, address, _billingMasterData.Country);
                    address++;
                }

                //日付
                xls.SetTextForRange(DateCol, 5, DateCol, 5, dtp_DocumentDate.Value.Value.ToString("yyyy/MM/dd")); 

                //顧客コード
                xls.SetTextForRange(CustomerCodeCol, 5, CustomerCodeCol, 5, tbx_CustomerCode.Text); 

                //営業担当
                xls.SetTextForRange(SalesCol, 5, SalesCol, 5, cmb_Sales.Text);

                //伝票Ｎｏ
                xls.SetTextForRange(SlipNuCol, 5, SlipNuCol, 5, tbx_SlipNum.Text);
                
                //detail印字
                DataGridViewComboBoxColumn gridCombo = (DataGridViewComboBoxColumn)grid.Columns[clm_Detail.Name];
                DataTable DetailTable = (DataTable)gridCombo.DataSource;

                for (int i = 0; i < GridRowCnt; i++)
                {
                    // Paging example, taking RowMax1st as 20 and RowMax2nd as 30. At i = 0 the
                    // first sheet is named "1". At i = 20 the test i == RowMax1st holds, so sheet
                    // 2 is copied and RowCnt restarts. The test then becomes i % (30 * 1 + 20), so
                    // i = 50 opens sheet 3, and then i % 80 opens sheet 4 at 80. Each later sheet
                    // therefore takes RowMax2nd rows.
                    if ((i != 0) && ((i % (RowMax2nd * (SheetCount -1) + RowMax1st)) == 0) || (i == RowMax1st))
                    { 
                        SheetCount++;
                        // Each extra page is added by ExcelSheetCopy and named after its page
                        // number, "2", "3" and so on.
                        xls.ExcelSheetCopy(SheetCount);
                        xls.SetSheetName(SheetCount.ToString());
                        RowCnt = 0;
                        // From here on, rows go to the second-page start row. Later code checks
                        // PrintRow against InvoicePrintingStartRow to tell whether any extra page
                        // was made.
                        PrintRow = InvoicePrintingStartRow2nd;
                    }
                    else if(( i == 0) && ((i % RowMax1st) == 0))
                    {
                        // The first row only names the existing first sheet "1"; no sheet is
                        // copied for it.
                        SheetCount++;
                        xls.SetSheetName(SheetCount.ToString());
                        ;
                    }

                    DataGridViewRow row = grid.Rows[i];

                    // Each cell is written only when its value is set, so an empty grid cell
                    // leaves the template cell as it is.
                    if (row.Cells[clm_ModelName.Name].Value != null)
                    {
                        string tempString = string.Empty;
                        tempString = row.Cells[clm_ModelName.Name].Value.ToString();

                        xls.SetTextForRange(InvoicePrintingModelNamePosX, PrintRow + RowCnt
                            , InvoicePrintingModelNamePosX, PrintRow + RowCnt, tempString);
                    }

                    if (row.Cells[clm_Quantity.Name].Value != null)
                    {
                        xls.SetTextForRange(InvoicePrintingQuantityPosX, PrintRow + RowCnt
                            , InvoicePrintingQuantityPosX, PrintRow + RowCnt, row.Cells[clm_Quantity.Name].Value.ToString());
                    }

                    if (row.Cells[clm_Unit.Name].Value != null)
                    {
                        int OutputData = 0;
                        bool IsNum = int.TryParse(row.Cells[clm_Unit.Name].Value.ToString(), out OutputData);
                        // The unit is printed only when its stored value parses as an integer and
                        // differs from _BlankCode. The cell's FormattedValue, the text shown in
                        // the grid, is written rather than the raw value.
                        if (IsNum && (!row.Cells[clm_Unit.Name].Value.ToString().Equals(CommonProcessLib.CommonConstantClass._BlankCode)))
                        {
                            xls.SetTextForRange(InvoicePrintingUnitX, PrintRow + RowCnt
                                , InvoicePrintingUnitX, PrintRow + RowCnt, row.Cells[clm_Unit.Name].FormattedValue.ToString());
                        }
                    }
                    
                    if (row.Cells[clm_UnitPrice.Name].Value != null)
                    {
                        // The unit price is parsed, formatted as currency with two decimals in the
                        // chosen culture and passed through ReplaceComma before it is written. A
                        // value that does not parse throws and ends in the catch below.
                        Double tempUnitPrice = Double.Parse(row.Cells[clm_UnitPrice.Name].Value.ToString());
                        
                        string UnitPrice = CommonProcessLib.CommonConstantClass.ReplaceComma(tempUnitPrice.ToString("C2", tempCultureInfo));
                       
                        xls.SetTextForRange(InvoicePrintingUnitPriceX, PrintRow + RowCnt
                            , InvoicePrintingUnitPriceX, PrintRow + RowCnt, UnitPrice);
                    }

                    if (row.Cells[clm_Amount.Name].Value != null)
                    {
                        string Amount = string.Empty;
                        // The English layout parses the amount as a long and prints it as a whole
                        // number ("C0"). The other layout parses a double and keeps two decimals
                        // ("C2").
                        if (rbn_En.Checked == true)
                        {
                            long tempAmount = long.Parse(row.Cells[clm_Amount.Name].Value.ToString());
                            Amount = CommonProcessLib.CommonConstantClass.ReplaceComma(tempAmount.ToString("C0", tempCultureInfo));
                        }
                        else
                        {
                            double tempAmount = double.Parse(row.Cells[clm_Amount.Name].Value.ToString());
                            Amount = CommonProcessLib.CommonConstantClass.ReplaceComma(tempAmount.ToString("C2", tempCultureInfo));
                        }
                        xls.SetTextForRange(InvoicePrintingAmountX, PrintRow + RowCnt
                            , InvoicePrintingAmountX, PrintRow + RowCnt, Amount);
                    }

                    if (row.Cells[clm_Remarks.Name].Value != null)
                    {
                        xls.SetTextForRange(InvoicePrintingRemarksX, PrintRow + RowCnt
                            , InvoicePrintingRemarksX, PrintRow + RowCnt, row.Cells[clm_Remarks.Name].Value.ToString());
                    }

                    RowCnt++;
                }



                //値引印字
                string discount = tbx_Discount.Text;
                // The discount text is parsed with int.Parse, so non-numeric text throws into the
                // catch, and zero prints nothing. A value of 500 becomes -500 and is printed as
                // currency without decimals next to a fixed label.
                if (!string.IsNullOrEmpty(discount))
                {
                    long tmpdiscount = int.Parse(discount);
                    if (tmpdiscount != 0)
                    {
                        tmpdiscount = tmpdiscount * -1;

                        // When all rows fit on the first page, the discount goes to
                        // DiscountRow1st; otherwise DiscountRow2st is used.
                        if (GridRowCnt <= RowMax1st)
                        {
                            xls.SetTextForRange(InvoicePrintingModelNamePosX, DiscountRow1st
                                , InvoicePrintingModelNamePosX, DiscountRow1st, "出精値引き");

                            discount = CommonProcessLib.CommonConstantClass.ReplaceComma(tmpdiscount.ToString("C0", tempCultureInfo));
                            xls.SetTextForRange(InvoicePrintingAmountX, DiscountRow1st
                                , InvoicePrintingAmountX, DiscountRow1st, discount);
                        }
                        else
                        {
                            // The rows on the last sheet are GridRowCnt minus the rows of all
                            // earlier sheets. With RowMax1st 20, RowMax2nd 30 and 50 rows, the
                            // loop ends with SheetCount 2, and sheet 2 holds 50 - (30 * 0 + 20) =
                            // 30 rows. 30 is not below RowMax2nd, so sheet 3 is added for the
                            // discount line.
                            if (RowMax2nd <= (GridRowCnt - (RowMax2nd * (SheetCount -2) + RowMax1st)))
                            {
                                SheetCount++;
                                xls.ExcelSheetCopy(SheetCount);
                                xls.SetSheetName(SheetCount.ToString());
                            }
                            xls.SetTextForRange(InvoicePrintingModelNamePosX, DiscountRow2st
                                , InvoicePrintingModelNamePosX, DiscountRow2st, "出精値引き");

                            discount = CommonProcessLib.CommonConstantClass.ReplaceComma(tmpdiscount.ToString("C0", tempCultureInfo));
                            xls.SetTextForRange(InvoicePrintingAmountX, DiscountRow2st
                                , InvoicePrintingAmountX, DiscountRow2st, discount);
                        }
                    }
                }



                string taxWordingSection = string.Empty;
                string taxWordingPrice = string.Empty;
                // The taxation method is checked before the tax category. Method "3" or tax
                // category "3" prints a dash for the section but keeps the total tax; method "2"
                // prints dashes for both. Any other case uses the hidden amount box and the total
                // tax.
                if (cmb_TaxationMethod.SelectedItem.Id.Equals("3")) //非課税時
                {
                    taxWordingSection = "－";
                    taxWordingPrice = tbx_TotalTax.Text;
                }
                else if (cmb_TaxationMethod.SelectedItem.Id.Equals("2")) //外国籍免除税
                {
                    taxWordingSection = "－";
                    taxWordingPrice = "－";
                }
                else if (cmb_TaxCategory.SelectedItem.Id.Equals("3")) //税区分："非課税"選択時
                {
                    taxWordingSection = "－";
                    taxWordingPrice = tbx_TotalTax.Text;
                }
                else
                {
                    taxWordingSection = txb_Amount_Hidde.Text;
                    taxWordingPrice = tbx_TotalTax.Text;
                }

                int writeTaxWordingColIndex = 0;
                int writeTaxWordingRowIndex = 0;
                //消費税転記行によって印字位置を変える。
                if (PrintRow == InvoicePrintingStartRow)
                {
                    // Single-page notes write their totals at TotalRow1st. The tax, section and
                    // memo cells are written only in the English layout, which also records where
                    // the tax note goes.
                    string tempStr = string.Empty;
                    if (rbn_En.Checked == true)
                    {
                        tempStr = CommonProcessLib.CommonConstantClass.ReplaceComma(taxWordingPrice);
                        xls.SetTextForRange(TotalTaxCol, TotalRow1st
                            , TotalTaxCol, TotalRow1st, tempStr);

                        tempStr = CommonProcessLib.CommonConstantClass.ReplaceComma(taxWordingSection);
                        xls.SetTextForRange(AmountCol, TotalRow1st
                            , AmountCol, TotalRow1st, tempStr);

                        xls.SetTextForRange(AbstractCol, TotalRow1st
                            , AbstractCol, TotalRow1st, txb_Memo.Text);

                        writeTaxWordingColIndex = taxWordingColIndex;
                        writeTaxWordingRowIndex = taxWording1stRowIndex;
                    }

                    // A total amount of "-" is replaced by the total tax text, so the total cell
                    // shows that text instead of a dash.
                    if (tbx_TotalAmount.Text.Equals("-"))
                    {
                        tempStr = CommonProcessLib.CommonConstantClass.ReplaceComma(tbx_TotalTax.Text);
                    }
                    else
                    {
                        tempStr = CommonProcessLib.CommonConstantClass.ReplaceComma(tbx_TotalAmount.Text);
                    }
                    xls.SetTextForRange(TotalAmountCol, TotalRow1st
                        , TotalAmountCol, TotalRow1st, tempStr);
                }
                else
                {
                    // Notes with extra pages write the same cells at TotalRow2nd, and the tax note
                    // position uses taxWording2ndRowIndex.
                    string tempStr = string.Empty;
                    if (rbn_En.Checked == true)
                    {
                        tempStr = CommonProcessLib.CommonConstantClass.ReplaceComma(taxWordingPrice);
                        xls.SetTextForRange(TotalTaxCol, TotalRow2nd
                            , TotalTaxCol, TotalRow2nd, tempStr);

                        tempStr = CommonProcessLib.CommonConstantClass.ReplaceComma(taxWordingSection);
                        xls.SetTextForRange(AmountCol, TotalRow2nd
                            , AmountCol, TotalRow2nd, tempStr);

                        xls.SetTextForRange(AbstractCol, TotalRow2nd
                            , AbstractCol, TotalRow2nd, txb_Memo.Text);

                        writeTaxWordingColIndex = taxWordingColIndex;
                        writeTaxWordingRowIndex = taxWording2ndRowIndex;
                    }

                    if (tbx_TotalAmount.Text.Equals("-"))
                    {
                        tempStr = CommonProcessLib.CommonConstantClass.ReplaceComma(tbx_TotalTax.Text);
                    }
                    else
                    {
                        tempStr = CommonProcessLib.CommonConstantClass.ReplaceComma(tbx_TotalAmount.Text);
                    }
                    xls.SetTextForRange(TotalAmountCol, TotalRow2nd
                        , TotalAmountCol, TotalRow2nd, tempStr);
                    
                }

                //外国籍免除税対応
                if (cmb_TaxationMethod.SelectedItem.Id.Equals("2") && rbn_En.Checked == true)
                {
                    // The note goes to the cell recorded above. That cell is set only in the
                    // English branches, and this block requires the English layout too.
                    string tempStr = "※本納品書は税込表記になります";
                    xls.SetTextForRange(writeTaxWordingColIndex, writeTaxWordingRowIndex, writeTaxWordingColIndex, writeTaxWordingRowIndex
                        , tempStr);
                }

                //納品書テンプレートは２ページ目以降しか利用しないためここで削除
                xls.DeleteSheet("納品書テンプレート (2)");

                //最終シートを編集するためにシート数を取得しておく
                int SheetLastCount;
                // The count is taken after the template sheet is removed, so only the output pages
                // are protected.
                SheetLastCount = xls.getSheetCount();

                //出力したシート各シートのプロテクトをしてしまう
                for (int i = 0; i < SheetLastCount; i++ )
                {
                    // ActivateSheet takes a 1-based index, hence i + 1; each sheet is activated in
                    // turn and then protected.
                    xls.ActivateSheet(i + 1);
                    xls.setSheetProtection(string.Empty);
                }
                
                //Excel保存
                xls.ExcelSave();

                //先頭シートをアクティブにする
                xls.ActivateSheet(1);
                
                //Excelを表示
                xls.Visible(true);
            }
            catch (Exception ex)
            {
                // On failure the book is closed and the message is shown; nothing in this method
                // removes the copied file from disk.
                if (xls != null) xls.CloseBook();
                MessageBox.Show(ex.Message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
            finally
            {
                // Runs after success and failure alike, so Release follows CloseBook on the error
                // path and follows ExcelSave and Visible on the normal path.
                if (xls != null) xls.Release();
            }
        }

        /// <summary>
        /// グリッドキープレス処理
        /// </summary>
        /// <param name="sender">generic argument</param>
        /// <param name="e">generic argument</param>
        private void grid_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
        {
            // Accepts only the digits 0 to 9 and Backspace; any other key is marked handled, so
            // the editing box never receives it. It is attached to the quantity column.
            if ((e.KeyChar < '0') || ('9' < e.KeyChar))
            {
                if (e.KeyChar != (char)Keys.Back)
                {
                    e.Handled = true;
                }
            }
        }

        /// <summary>
        /// The same filter as grid_KeyPress, but it also lets '-' and '.' through, so unit prices
        /// can carry a sign or decimals. grid_EditingControlShowing attaches it to the unit price
        /// column.
        /// </summary>
        private void grid_KeyPress2(object sender, System.Windows.Forms.KeyPressEventArgs e)
        {
            if ((e.KeyChar < '0') || ('9' < e.KeyChar))
            {
                if (e.KeyChar != (char)Keys.Back && e.KeyChar != '-' && e.KeyChar != '.')
                {
                    e.Handled = true;
                }
            }
        }

        private void grid_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
        }

        /// <summary>
        /// グリッド明細列設定
        /// </summary>
        /// <param name="DetailValue">generic argument</param>
        /// <param name="RowIndex">generic argument</param>
        private void setGridClmDetail(string DetailValue, int RowIndex)
        {
            // Null or empty input leaves the cell unchanged.
            if (string.IsNullOrEmpty(DetailValue))
            {
                return;
            }

            DataGridViewComboBoxColumn gridCombo = (DataGridViewComboBoxColumn)grid.Columns[clm_Detail.Name];
            DataGridViewComboBoxColumn gridCombo2 = (DataGridViewComboBoxColumn)grid.Columns[clm_Detail.Name];
            DataTable DetailTable = (DataTable)gridCombo2.DataSource;


            //案件に格納されている可能性があるものは、コンボボックスで探す
            int TmpValue = 0;
            DataRow[] DR = null;

            // Text that is not an integer is looked up by its display name, and an integer is
            // looked up by its Value. Either way a miss adds a new row, so DR holds a row at
            // DR[0].
            if (!Int32.TryParse(DetailValue, out TmpValue))
            {
                // Single quotes are doubled because DataTable.Select uses them to delimit strings;
                // the text it's becomes 'it''s' in the filter.
                string search = string.Format("Display ='{0}'", DetailValue.Replace("'", "''"));
                DR = DetailTable.Select(search);

                if (DR == null || DR.Length == 0)
                {
                    //案件から選択した場合表示テキストとバリューが異なるためここに処理を設置
                    DR = newDataDetailTable(DetailValue, DetailTable);
                }
            }
            else
            {
                string search = string.Format("Value ={0}", DetailValue);
                DR = DetailTable.Select(search);

                if (DR == null || DR.Length == 0)
                {
                    //案件から選択した場合表示テキストとバリューが異なるためここに処理を設置
                    //wordでは「整理番号」のValueを持っていない
                    DR = newDataDetailTable(DetailValue, DetailTable);
                }

            }
            // The cell stores the Value (the ID), not the display text; grid_CellFormatting maps
            // it back to the name when the cell is shown.
            DataRow Row = DR[0];
            grid[clm_Detail.Name, RowIndex].Value = Row["Value"];
        }

        //整理番号のvalue作成
        private DataRow[] newDataDetailTable(string DetailValue , DataTable DetailTable)
        {
            DataRow[] DR;
            // The new ID is one above the largest Value, so with IDs up to 12 the row ("text", 13)
            // is added and 13 goes into _ProvisionalIDList. The table needs at least one row,
            // because DR[0] is read from the MAX query.
            DR = DetailTable.Select("Value = MAX(Value)");
            int MaxValue = Int32.Parse(DR[0]["Value"].ToString()) + 1;
            _ProvisionalIDList.Add(MaxValue);
            // Rows.Add fills the columns in table order, so the first column takes the text and
            // the second takes the new ID.
            DetailTable.Rows.Add(DetailValue, MaxValue);
            string search = string.Format("Value ={0}", MaxValue);
            DR = DetailTable.Select(search);
            return DR;
        }

        /// <summary>Gridセル内でEnterされた</summary>
        private void grid_CellEnter(
            object sender,
            System.Windows.Forms.DataGridViewCellEventArgs e)
        {
            try
            {
                DataGridView grid = (DataGridView)sender;
                int Column = grid.CurrentCell.ColumnIndex;

                // The IME starts on for every column. It is disabled for quantity and unit price,
                // turned off for the instructions number and left on for the detail column. Errors
                // are shown in a message box instead of propagating.
                grid.ImeMode = System.Windows.Forms.ImeMode.On;
                if (grid.Columns[Column].Name.Equals(clm_Quantity.Name) || grid.Columns[Column].Name.Equals(clm_UnitPrice.Name))
                {
                    grid.ImeMode = System.Windows.Forms.ImeMode.Disable;
                }
                else if (grid.Columns[Column].Name.Equals(clm_InstructionsNumber.Name))
                {
                    grid.ImeMode = System.Windows.Forms.ImeMode.Off;
                }
                else if (grid.Columns[Column].Name.Equals(clm_Detail.Name))
                {
                    grid.ImeMode = System.Windows.Forms.ImeMode.On;
                }

            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show(ex.Message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }

        }

        /// <summary>グリッド編集開始時に呼ばれるイベント。KeyPressイベントのオーバーライド</summary>
        private void grid_EditingControlShowing(
            object sender,
            System.Windows.Forms.DataGridViewEditingControlShowingEventArgs e)
        {
            try
            {
                // Key filters apply only to text box editors, and only the quantity and unit price
                // columns get one.
                if (e.Control is DataGridViewTextBoxEditingControl)
                {
                    DataGridView grid = (DataGridView)sender;
                    DataGridViewTextBoxEditingControl dataGridtxb = (DataGridViewTextBoxEditingControl)e.Control;
                    int Column = grid.CurrentCell.ColumnIndex;
                    

                    //グリッドのイベントを一回削除しないと、使いまわしている場合に毎回追加されていくので一旦削除する
                    dataGridtxb.KeyPress -= new System.Windows.Forms.KeyPressEventHandler(grid_KeyPress);
                    dataGridtxb.KeyPress -= new System.Windows.Forms.KeyPressEventHandler(grid_KeyPress2);
                    if (grid.Columns[Column].Name.Equals(clm_Quantity.Name) || grid.Columns[Column].Name.Equals(clm_UnitPrice.Name))
                    {
                        if (grid.Columns[Column].Name.Equals(clm_Quantity.Name))
                        {
                            dataGridtxb.KeyPress += new System.Windows.Forms.KeyPressEventHandler(grid_KeyPress);
                        }
                        else if (grid.Columns[Column].Name.Equals(clm_UnitPrice.Name))
                        {
                            dataGridtxb.KeyPress += new System.Windows.Forms.KeyPressEventHandler(grid_KeyPress2);
                        }
                    }
                    else if (grid.Columns[Column].Name.Equals(clm_InstructionsNumber.Name))
                    {

                    }
                }

                // Text box and combo editors both get EditingControl_TextChanged, which acts only
                // when the active control is a text box editor.
                if (e.Control is DataGridViewTextBoxEditingControl || e.Control is DataGridViewComboBoxEditingControl)
                {
                    grid.EditingControl.TextChanged += new System.EventHandler(this.EditingControl_TextChanged);
                }

                if (e.Control is DataGridViewComboBoxEditingControl)
                {
                    DataGridView grid_combo = (DataGridView)sender;
                    // Mono の編集用コンボボックスはセルの値を選ばない(前に選んだ項目のまま)ので、セルのID(編集を取り消したセルではその文字列)の
                    // 項目を選ぶ。一度目の -1 ではリストの位置を先頭に戻してその項目を選び直すので二度設定する(.NET では選択済み)
                    ComboBox comboBox = (ComboBox)e.Control;
                    DataGridViewCell cell = grid_combo.CurrentCell;
                    DataTable list = (DataTable)comboBox.DataSource;
                    // The cell's Value is matched against the list's Value column. A miss gives a
                    // null row, which IndexOf turns into -1, and a null cell gives -1 directly;
                    // either way the selection is cleared.
                    int index = cell.Value == null ? -1 : list.Rows.IndexOf(list.Rows.Cast<DataRow>().FirstOrDefault(item => item["Value"].ToString().Equals(cell.Value.ToString())));
                    comboBox.SelectedIndex = index;
                    comboBox.SelectedIndex = index;
                    // Mono は確定した表示名をセルの値の型(IDの int)に変換できず編集を終えられないので、編集中のIDは文字列にする
                    // (確定した名称は grid_CellEndEdit でIDに戻る)
                    if (Type.GetType("Mono.Runtime") != null && cell.Value != null)
                    {
                        cell.Value = cell.Value.ToString();
                    }
                }

            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show(ex.Message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        private void EditingControl_TextChanged(object sender, System.EventArgs e)
        {
            TextBox tbx;
            DataGridViewTextBoxCell grid_txb;

            // The limit is counted in Shift_JIS bytes, not characters. With MaxInputLength 10, six
            // full-width characters take 12 bytes and are cut back by LeftB, after which the caret
            // moves to the end.
            int byteCount = 0;
            if (this.ActiveControl is DataGridViewTextBoxEditingControl)
            {
                tbx = (DataGridViewTextBoxEditingControl)grid.FindForm().ActiveControl;
                grid_txb = (DataGridViewTextBoxCell)grid.CurrentCell;

                //バイト数で文字数をカウント
                byteCount = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(tbx.Text);

                //MaxLength を超えたら、超えた分を削除
                if (byteCount > grid_txb.MaxInputLength)
                {
                    tbx.Text = CommonProcessLib.CommonConstantClass.LeftB(tbx.Text, grid_txb.MaxInputLength);
                    tbx.SelectionStart = tbx.TextLength;
                }
            }
        }

        private void grid_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            try
            {

                // Null or empty values keep the grid's own formatting.
                if (e.Value == null || string.IsNullOrEmpty(e.Value.ToString()) == true)
                {
                    return;
                }

                if (grid.Columns[e.ColumnIndex] is DataGridViewComboBoxColumn)
                {
                    // Mono のコンボボックスセルは DisplayMember で表示しないので、ID(編集を取り消したセルではその文字列)はその名称で表示する
                    // (.NET ではここの値は既に名称)
                    DataTable list = ((DataGridViewComboBoxColumn)grid.Columns[e.ColumnIndex]).DataSource as DataTable;
                    // A combo value is looked up in the column's DataTable by Value and replaced
                    // with Display. Setting FormattingApplied stops any further formatting of the
                    // name. When no row matches, the value is left as it is.
                    DataRow named = list == null ? null : list.Rows.Cast<DataRow>().FirstOrDefault(item => item["Value"].ToString().Equals(e.Value.ToString()));
                    if (named != null)
                    {
                        e.Value = named["Display"];
                        e.FormattingApplied = true;
                    }
                }
                else if (grid.Columns[e.ColumnIndex].Name.Equals(clm_Quantity.Name))
                {
                    // For the numeric columns, the stored string is replaced by a parsed number
                    // and FormattingApplied is left unset, so the grid then formats that number
                    // with the cell style. Text that does not parse throws, and the error is shown
                    // in the message box.
                    int cellValue = int.Parse(e.Value.ToString());
                    e.Value = cellValue;

                }
                else if (grid.Columns[e.ColumnIndex].Name.Equals(clm_Amount.Name))
                {
                    // The amount becomes an int in the English layout and a double in the other,
                    // matching the whole-number and two-decimal forms used when printing.
                    if (rbn_En.Checked == true)
                    {
                        int cellValue = int.Parse(e.Value.ToString());
                        e.Value = cellValue;
                    }
                    else
                    {
                        double cellValue = double.Parse(e.Value.ToString());
                        e.Value = cellValue;
                    }
                }
                else if (grid.Columns[e.ColumnIndex].Name.Equals(clm_UnitPrice.Name))
                {
                    double cellValue = double.Parse(e.Value.ToString());
                    e.Value = cellValue;
                }
            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show(ex.Message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }


        }


    }
}
