/*
 * Handles the invoice print button of the sales list form. It checks that all ticked slips can
 * share one invoice, then registers a new invoice number in the invoice management table inside a
 * database transaction. It copies an Excel template to the NAS bill folder, or to a local folder
 * when the NAS path is missing, and fills the copy with detail rows, discount, tax totals and the
 * billing address header. Totals build up in running variables during the row loop and are written
 * afterwards. The transaction is committed, and the list reloaded through SearchData, only after
 * the workbook is saved. Any exception closes the book and rolls the transaction back.
 */
using CommonClassLib;
using CommonClassLib.Db;
using CommonControlsLib;
using CommonProcessLib;
using CommonProcessLib.ExcelOutput;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Global = CommonClassLib.Globals;
using System.IO;
using MasutaMentenansu;
using System.Globalization;

namespace SalesList
{
    public partial class SalesListForm : Form
    {

        //納品書出力
        private void btn_InvoicePrint_Click(object sender, EventArgs e)
        {

            // Declared outside the try so the catch and finally blocks can roll back, close and
            // release them. Both stay null until created, which is why those blocks test for null.
            DBAccess db = null;
            ExcelObject excelObj = null;   //Excelオブジェクト
            // Filled by getGridCheckDatas; its values are passed as an array to Insert請求書管理テーブル,
            // which returns the new invoice number.
            List<int> checkedKeyList = new List<int>();
            // Collects every ticked SalesListDatas entry in dictionary enumeration order. It is
            // sorted with SlipNumComparer just before the row loop. Element 0 is read for the
            // settings the whole invoice shares.
            List<SalesListDatas> checkedSalesList = new List<SalesListDatas>();
            // Invoice number returned by Insert請求書管理テーブル. It is the first part of the output file
            // name and is printed in the header at row 13.
            int 請求書番号 = 0;
            // Formatting culture for every currency string. It is chosen from CurrencyFlag when
            // the file name is built and is not read before that.
            CultureInfo culture = null;
            try
            {
                string csvTitle = string.Empty;
                db = new DBAccess(Global.InitParam);
                db.Connect();
                DataRowCollection checkedSlipCollection = null;
                // Cleared here, but the address and closing-day block near the end reads it. One
                // of the calls in between has to load it again; otherwise that access throws and
                // the catch block rolls back.
                _billingMasterData = null;
                // A null dictionary and an empty one get the same message. Like every other early
                // return in this method, it happens before the transaction starts, so finally only
                // disconnects.
                if (_SalesListDatas == null)
                {
                    ShowErrorDialog("出力するデータが存在しません");
                    return;
                }
                if (_SalesListDatas.Count == 0)
                {
                    ShowErrorDialog("出力するデータが存在しません");
                    return;
                }
                // At least one ticked entry is required. Without this check checkedSalesList would
                // stay empty, and every later read of checkedSalesList[0] would throw.
                bool bl請求データが存在するか = false;
                foreach (string key in _SalesListDatas.Keys)
                {
                    SalesListDatas s売上データ = _SalesListDatas[key];
                    if (s売上データ.isCheck)
                    {
                        bl請求データが存在するか = true;
                        break;
                    }
                }
                if (!bl請求データが存在するか)
                {
                    ShowErrorDialog("出力するデータが存在しません");
                    return;
                }
                SalesListDatas targetData = null;
                SalesListDatas targetData2 = null;
                // Compares every ticked entry with every other ticked entry. Customer code,
                // billing-name code, tax category with taxation method, billing date, currency
                // flag and send status must all match. Later code relies on this and reads these
                // settings from checkedSalesList[0] as valid for the whole invoice. The first
                // mismatch shows its message and returns.
                foreach (string key in _SalesListDatas.Keys)
                {
                    targetData = _SalesListDatas[key];
                    targetData2 = null;
                    if (targetData.isCheck)
                    {
                        checkedSalesList.Add(targetData);
                        foreach (string key2 in _SalesListDatas.Keys)
                        {
                            targetData2 = _SalesListDatas[key2];
                            if (targetData2.isCheck && key != key2)
                            {
                                // Only the first detail row of each slip, data[0], is compared.
                                // Codes on later rows of a slip are not checked.
                                if (targetData.data[0].CustomersCode != targetData2.data[0].CustomersCode)
                                {
                                    ShowErrorDialog("得意先が異なります");
                                    return;
                                }
                                if (targetData.data[0].BillingNameCode != targetData2.data[0].BillingNameCode)
                                {
                                    ShowErrorDialog("請求先が異なります");
                                    return;
                                }
                                if (targetData.TaxCategory != targetData2.TaxCategory || targetData.TaxationMethod != targetData2.TaxationMethod)
                                {
                                    ShowErrorDialog("税区分、または課税方法が異なります");
                                    return;
                                }
                                // BillingDate is nullable. A null value makes .Value throw
                                // InvalidOperationException, which the catch block shows as an
                                // error message.
                                DateTime targetBillingDate = targetData.BillingDate.Value;
                                if (targetBillingDate.CompareTo(targetData2.BillingDate.Value) != 0)
                                {
                                    ShowErrorDialog("請求日が異なります");
                                    return;
                                }
                                if (targetData.CurrencyFlag != targetData2.CurrencyFlag)
                                {
                                    ShowErrorDialog("出力通貨が異なります");
                                    return;
                                }
                                if (targetData.SendStatus != targetData2.SendStatus)
                                {
                                    ShowErrorDialog("送付対象が異なります");
                                    return;
                                }
                            }
                        }
                    }
                }
                // A null result aborts. Through ref, the call also fills checkedSlipCollection,
                // whose count below decides whether an earlier invoice is turned off before the
                // insert.
                checkedKeyList = getGridCheckDatas(db, ref checkedSlipCollection);
                if (checkedKeyList == null)
                {
                    return;
                }
                // Cancel aborts before any database write. The call receives checkedSlipCollection
                // by ref, so it may replace the collection used below.
                DialogResult result = check出力済みの請求書(db, checkedKeyList, ref checkedSlipCollection);
                if (result == DialogResult.Cancel)
                {
                    return;
                }
                //請求書の印刷
                DataRowCollection detailCollection = db.Select売上項目マスター();
                // The item master rows are kept in the form field _DetailDatas; this method does
                // not read them again.
                _DetailDatas = detailCollection;
                // Starts the transaction that covers the invoice-table writes. It is committed
                // only after the workbook is saved and rolled back in the catch block, so a
                // failure in any Excel or file step also undoes the new invoice number.
                db.Transaction();
                // A non-empty collection leads to three steps. The first non-empty ClaimNo among
                // the ticked entries is taken, that invoice's rows get their valid flag switched
                // off, and a new invoice row is inserted. An empty collection only inserts. Both
                // paths take the returned number.
                if (checkedSlipCollection.Count != 0)
                {
                    string claimNo = string.Empty;
                    foreach (SalesListDatas targetSalesData in checkedSalesList)
                    {
                        if (!string.IsNullOrEmpty(targetSalesData.data[0].ClaimNo))
                        {
                            claimNo = targetSalesData.data[0].ClaimNo;
                            break;
                        }
                    }
                    db.select請求書管理テーブルGet伝票番号For請求書番号(claimNo); 
                    db.Update請求書管理テーブルSet有効フラグOFFFor請求書番号(claimNo);
                    請求書番号 = db.Insert請求書管理テーブル(checkedKeyList.ToArray());
                }
                else
                {
                    請求書番号 = db.Insert請求書管理テーブル(checkedKeyList.ToArray());
                }

                string templateName = string.Empty;
                // CurrencyFlag 0 selects INVOICE_EN_FileTemplateName and every other value selects
                // INVOICE_DOL_FileTemplateName. The same flag later picks the file-name suffix,
                // culture, amount decimals, summary cells and address layout.
                if (checkedSalesList[0].CurrencyFlag == 0)
                {
                    templateName = INVOICE_EN_FileTemplateName;
                }
                else
                {
                    templateName = INVOICE_DOL_FileTemplateName;
                }
                // The template is read from the SalesListExcel folder under the process's current
                // working directory, which is not necessarily the executable's folder.
                string copyFromFile = Directory.GetCurrentDirectory() + @"\SalesListExcel\" + templateName;
                string copyToFile = string.Empty;
                // Year and month of the shared billing date. Together with getTargetDateYear they
                // fill the placeholders of NAS.ManagerFormatPath, which builds the month folder
                // used both for moved old files and for the new file.
                DateTime customBillingDate = checkedSalesList[0].BillingDate.Value;
                int billingYear = customBillingDate.Year;
                customBillingDate = checkedSalesList[0].BillingDate.Value;
                int billingMonth = customBillingDate.Month;
                // SendStatus 1 gives ◯ and any other value gives ×. The mark is the last part of
                // both the search pattern for old files and the new file name.
                string submitTaiyoText = string.Empty;
                //送付対象列
                if (checkedSalesList[0].SendStatus == 1)
                {
                    submitTaiyoText = "◯";
                }
                else
                {
                    submitTaiyoText = "×";
                }
                // When the NAS bill path exists, each ticked slip's earlier output file is moved
                // aside before the new file is written. Otherwise only a warning is shown and the
                // new file goes to the local folder further down.
                if (Directory.Exists(Global.InitParam.NAS.BillPath))
                {
                    Directory.CreateDirectory(Global.InitParam.NAS.BillPath);
                    foreach (SalesListDatas temp in checkedSalesList)
                    {
                        string searchExcelFileName = string.Empty;
                        // The pattern is built from this slip's ClaimNo, then the first entry's
                        // billing name, billing date as yyyyMMdd and send mark. A * comes before
                        // .xls, so a name with the _English suffix matches as well.
                        searchExcelFileName = string.Format("{0}_{1}_{2}_{3}*.xls"
                                 , temp.data[0].ClaimNo
                                 , checkedSalesList[0].data[0].BillingName
                                 , checkedSalesList[0].BillingDate.Value.ToString("yyyyMMdd")
                                 , submitTaiyoText);
                        string nasDirectoryPath = string.Empty;
                        nasDirectoryPath = Global.InitParam.NAS.BillPath;
                        // AllDirectories searches BillPath and every subfolder, so an old file in
                        // any month folder is found.
                        string[] preSearchExcelName = System.IO.Directory.GetFiles(Global.InitParam.NAS.BillPath, searchExcelFileName, System.IO.SearchOption.AllDirectories);
                        if (preSearchExcelName.Length != 0)
                        {
                            // Only the first match is handled. The month folder is created if
                            // needed, and the file is moved there under 削除_ followed by its old
                            // name. File.Move throws when a file with that name is already there,
                            // which ends in the catch block and a rollback.
                            string makeDirectoryPath = Global.InitParam.NAS.BillPath;
                            makeDirectoryPath += string.Format(Global.InitParam.NAS.ManagerFormatPath,CommonConstantClass.getTargetDateYear(checkedSalesList[0].BillingDate.Value), billingYear, billingMonth);
                            System.IO.Directory.CreateDirectory(makeDirectoryPath);
                            //NASにすでにファイルが存在すれば削除というフォルダーに移動
                            string oldUploadExcelFileName = Path.GetFileName(preSearchExcelName[0]);
                            makeDirectoryPath = makeDirectoryPath + string.Format(@"\削除_{0}", oldUploadExcelFileName);
                            File.Move(preSearchExcelName[0], makeDirectoryPath);
                        }

                    }

                }
                else
                {
                    // This message is only a warning; processing continues and the new workbook is
                    // written locally.
                    string messageStr = string.Format("{0}への接続に失敗しました。ファイルの削除リネームを行えませんでした。", Global.InitParam.NAS.BillPath);
                    MessageBox.Show(messageStr, Application.ProductName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Error,
                                        MessageBoxDefaultButton.Button1);
                }
                string excelName = string.Empty;
                string excelFormat = string.Empty;
                DateTime customBillingDate2 = checkedSalesList[0].BillingDate.Value;
                // Currency 0 uses the name pattern {invoice number}_{billing
                // name}_{yyyyMMdd}_{mark}.xls with EnCultureInfo. Other currencies add _English
                // before the extension and use DolCultureInfo. For example, invoice 123 with mark
                // ◯ gives 123_<billing name>_<yyyyMMdd>_◯.xls.
                if (checkedSalesList[0].CurrencyFlag == 0)
                {
                    excelFormat = "{0}_{1}_{2}_{3}.xls";
                    culture = CommonConstantClass.EnCultureInfo;
                }
                else
                {
                    excelFormat = "{0}_{1}_{2}_{3}_English.xls";
                    culture = CommonConstantClass.DolCultureInfo;
                }
                excelName = string.Format(excelFormat
                    , 請求書番号
                    , checkedSalesList[0].data[0].BillingName
                    , customBillingDate2.ToString("yyyyMMdd")
                    , submitTaiyoText);
                // The target folder is BillPath plus the formatted month folder, the same folder
                // old files were moved into. The folder is created and the file name appended only
                // while BillPath exists.
                copyToFile = Global.InitParam.NAS.BillPath;
                copyToFile += string.Format(Global.InitParam.NAS.ManagerFormatPath, 
                                                CommonConstantClass.getTargetDateYear(checkedSalesList[0].BillingDate.Value)
                                                , billingYear, billingMonth);
                if (System.IO.Directory.Exists(Global.InitParam.NAS.BillPath))
                {
                    Directory.CreateDirectory(copyToFile);
                    copyToFile = string.Format("{0}\\{1}", copyToFile, excelName);
                }
                else
                {
                    //NASにつながっていなければローカルにコピー
                    string currentDirectoryPath = System.IO.Directory.GetCurrentDirectory();
                    // In the local fallback, LOCAL_DIRECTORY_BILL_PATH is appended directly to the
                    // current directory, so the constant has to start with a path separator to
                    // form a subfolder. localDirectoryPath adds its own backslash and is used only
                    // in the message.
                    string localFilePath = string.Format(@"{0}{1}", CommonConstantClass.LOCAL_DIRECTORY_BILL_PATH, excelName);
                    string localDirectoryPath = string.Format(@"{0}\{1}", currentDirectoryPath, CommonConstantClass.LOCAL_DIRECTORY_BILL_PATH);

                    string localSavePath = currentDirectoryPath + localFilePath;
                    string tempMessageStr = string.Format(Global.InitParam.NAS.BillPath + @"は存在しません" + "\n" + "ファイル" + Environment.NewLine
                        + excelName + "は" + localDirectoryPath + "に出力しています");
                    MessageBox.Show(tempMessageStr, Application.ProductName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Error,
                                        MessageBoxDefaultButton.Button1);
                    // CreateDirectory does nothing when the folder already exists, so repeated
                    // runs do not fail here.
                    Directory.CreateDirectory(currentDirectoryPath + CommonConstantClass.LOCAL_DIRECTORY_BILL_PATH);
                    copyToFile = localSavePath;
                }

                // The overwrite flag is true, so an existing file with the same name at the
                // destination is replaced. The workbook opened next is this copy and not the
                // template.
                File.Copy(copyFromFile, copyToFile, true);
                int startPosY = InvoicePrintingStartPosY;
                excelObj = new ExcelObject(false, false, copyToFile);
                int size = _SalesListDatas.Count;
                int DetailRowCount = 0;
                int sheetIndex = 0;
                int rowOffset = 0;
                // rowIndex starts at the first-sheet detail row and switches to
                // InvoicePrintingStartRow2nd at the first page break. rowOffset counts rows within
                // the current sheet and DetailRowCount counts them across the whole invoice. The
                // totals block later compares rowIndex with InvoicePrintingStartRow to tell
                // whether any break happened.
                int rowIndex = InvoicePrintingStartRow;
                //消費税に使用する変数
                double totalPriceAmount = 0;
                // totalPriceAmount holds the tax-exclusive sum of amounts and totalTaxAmount the
                // tax sum. tempTotalTaxAmount collects one slip's category-2 amounts for the
                // per-slip tax step that follows its rows.
                double totalTaxAmount = 0;
                long tempTotalTaxAmount = 0;
                string cellText = string.Empty;
                //新伝票の作成
                SalesListDatas tempSalesData = null;
                // Slip numbers already printed. A later entry with the same SlipNum is skipped
                // entirely, both its rows and its discount.
                var dictionary = new Dictionary<int, int>();
                // Sum of the slip discounts. It is negated before printing so that it lowers every
                // grand total it is added to.
                int SubTotalAmount = 0;
                // Holds the taxation method of the last printed slip. The validation makes the
                // method equal for all slips, and the value stays 0 if no slip is printed.
                int taxationMethod = 0;
                var comparer = new SlipNumComparer(); //自作のやつを作る
                // The sort fixes the print order and decides which slip becomes tempSalesData, the
                // source of the header's closing day, billing date and customer code.
                checkedSalesList.Sort(comparer);//checkedSalesListのソートを行う

                foreach (SalesListDatas checkedSales in checkedSalesList)
                {
                    // Reset for each slip so that only the current slip's category-2 amounts feed
                    // its tax.
                    tempTotalTaxAmount = 0;
                    if (checkedSales.isCheck && !dictionary.ContainsKey(checkedSales.SlipNum))
                    {
                        //伝票番号がダブっていたら追加しない
                        dictionary.Add(checkedSales.SlipNum, checkedSales.SlipNum);
                        if (tempSalesData == null)
                        {
                            tempSalesData = checkedSales;
                        }
                        // Once a row with ValidFlag "1" is seen, later rows with "0" in the same
                        // slip are skipped. Rows before it and every "1" row are printed. Example:
                        // flags 0, 1, 0 print the first two rows only.
                        bool isCancel = false;
                        foreach (SalesListData salesData in checkedSales.data)
                        {
                            if (salesData.ValidFlag == "1")
                            {
                                isCancel = true;
                            }
                            //伝票見直しとして2行目「ValidFlagの値が」0です。これは問題無です
                            if ((isCancel && salesData.ValidFlag == "0"))
                            {
                                continue;
                            }
                            // Page breaks. Sheet 1 holds RowMax1st rows and each later sheet holds
                            // RowMax2nd. Example: with RowMax1st=20 and RowMax2nd=30, new sheets
                            // start at row 20 and row 50. The second test catches row 20, when
                            // sheetIndex is still 1 and the modulo term would be wrong. After the
                            // first break, rowIndex holds the second-sheet start row, and the
                            // totals section below relies on that.
                            if ((DetailRowCount != 0 && DetailRowCount % (RowMax2nd * (sheetIndex - 1) + RowMax1st) == 0)
                                || (DetailRowCount == RowMax1st))
                            {
                                // Each extra sheet is made by ExcelSheetCopy and named after its
                                // index; detail rows restart at InvoicePrintingStartRow2nd.
                                sheetIndex++;
                                //シートのコピー
                                excelObj.ExcelSheetCopy(sheetIndex);
                                excelObj.SetSheetName(sheetIndex.ToString());     //シート名の変更
                                rowOffset = 0;
                                rowIndex = InvoicePrintingStartRow2nd;
                            }
                            else if (DetailRowCount == 0 && DetailRowCount % RowMax1st == 0)
                            {
                                // Runs only for the very first printed row: no copy is made, and
                                // the existing sheet is renamed "1".
                                sheetIndex++;
                                //シート名の変更
                                excelObj.SetSheetName(sheetIndex.ToString());
                            }
                            //納入日
                            excelObj.SetTextForRange(InvoicePrintingDeliveryDatePosX, rowIndex + rowOffset, InvoicePrintingDeliveryDatePosX, rowIndex + rowOffset
                              , checkedSales.DeliveryDate.Value.ToString("yyyy/MM/dd"));
                            //請求書No
                            excelObj.SetTextForRange(InvoicePrintingInvoiceNumberPosX, rowIndex + rowOffset, InvoicePrintingInvoiceNumberPosX, rowIndex + rowOffset
                                                        , checkedSales.SlipNum.ToString());
                            //型名
                            string modelName = string.Empty;
                            modelName = salesData.ModelName;
                            excelObj.SetTextForRange(InvoicePrintingModelNamePosX, rowIndex + rowOffset, InvoicePrintingModelNamePosX, rowIndex + rowOffset
                                                        , modelName);
                            //数量        
                            excelObj.SetTextForRange(InvoicePrintingQuantityPosX, rowIndex + rowOffset, InvoicePrintingQuantityPosX, rowIndex + rowOffset
                                                        , salesData.Quantity.ToString());
                            //単位
                            string quantityUnit = get単位(salesData);
                            // The unit cell is left untouched when get単位 returns null or an empty
                            // string.
                            if (!string.IsNullOrEmpty(quantityUnit))
                            {
                                excelObj.SetTextForRange(InvoicePrintingUnitX, rowIndex + rowOffset, InvoicePrintingUnitX, rowIndex + rowOffset, quantityUnit);
                            }
                            double unitPrice = salesData.UnitPrice;
                            // The default amount is quantity times unit price with no truncation.
                            // The branches below replace it, except for method 3 and any method
                            // other than 1 to 3, which keep this value.
                            double price = salesData.Quantity * salesData.UnitPrice;
                            taxationMethod = checkedSales.TaxationMethod;
                            if (checkedSales.TaxationMethod == 1)    //1：外税
                            {
                                // Method 1, category 1: the int cast truncates the amount toward
                                // zero, so quantity 3 at 333.5 gives 1000 instead of 1000.5. Tax
                                // is then computed per row as amount times 税率, passed through
                                // getFraction with the row's Fraction, and truncated before it is
                                // added.
                                if (checkedSales.TaxCategory == 1)//課税
                                {
                                    double tempTex = 0;
                                    //'単価の税額を取得
                                    tempTex = checkedSales._consumptionTaxTableData.getAmountTax(unitPrice);
                                    //'単価の端数処理
                                    tempTex = CommonConstantClass.getFraction(tempTex, salesData.Fraction);

                                    //'金額を求める
                                    price = (int)(salesData.Quantity * unitPrice);
                                    //'合計金額を取得
                                    totalPriceAmount += price;
                                    //'税額を求める
                                    totalTaxAmount += (int)(CommonConstantClass.getFraction(price * ((double)checkedSales._consumptionTaxTableData.税率), salesData.Fraction));
                                }
                                else if (checkedSales.TaxCategory == 2) //非課税の計算
                                {
                                    // Category 2 adds the truncated amount both to the price total
                                    // and to tempTotalTaxAmount. Its tax is computed once per slip
                                    // after the rows, not per row.
                                    double tempTex = 0;
                                    tempTex = checkedSales._consumptionTaxTableData.getAmountTax(unitPrice);
                                    tempTex = CommonConstantClass.getFraction(tempTex, salesData.Fraction);
                                    //'非課税の場合、金額をそのまま金額に入れて税は'0'にして合計金額を出す
                                    price = (int)(salesData.Quantity * unitPrice);
                                    totalPriceAmount += price;
                                    tempTotalTaxAmount += (int)price;
                                }
                                else if (checkedSales.TaxCategory == 3) //不課税の計算
                                {
                                    // Category 3 rounds the unit price through getFraction and
                                    // truncates it to int before multiplying, but the unit-price
                                    // cell still shows the unrounded value. No tax is added here;
                                    // category 3 tax is computed for the whole invoice after the
                                    // loop.
                                    double tempTex = 0;
                                    tempTex = checkedSales._consumptionTaxTableData.getAmountTax(unitPrice);
                                    tempTex = CommonConstantClass.getFraction(tempTex, salesData.Fraction);
                                    //'非課税の場合、金額をそのまま金額に入れて税は'0'にして合計金額を出す
                                    double tempUnitPrice = CommonConstantClass.getFraction(unitPrice, salesData.Fraction);
                                    int roundedUnitPrice = (int)tempUnitPrice;
                                    price = salesData.Quantity * roundedUnitPrice;
                                    totalPriceAmount += price;
                                    tempTotalTaxAmount += (int)price;
                                }
                            }
                            else if (checkedSales.TaxationMethod == 2) //2：税込
                            {
                                // Method 2 uses the tax-inclusive unit price. Tax per unit from
                                // getAmountTax is multiplied by quantity and rounded once; that
                                // tax is added to totalTaxAmount and subtracted from the rounded
                                // inclusive amount. The price total therefore stays tax-exclusive
                                // while the row's amount cell shows the inclusive price. Example:
                                // an amount of 1100 with rounded tax 100 adds 1000 and 100.
                                unitPrice = salesData.UnitPriceForTax;
                                double tempTax = 0;
                                tempTax = checkedSales._consumptionTaxTableData.getAmountTax(unitPrice);
                                int tempFraction = CommonConstantClass.getFraction(tempTax * salesData.Quantity, salesData.Fraction);
                                //数量分の金額から'単価の金額を引いて、端数処理をして、金額の合計に入れる
                                totalTaxAmount += tempFraction;
                                price = salesData.Quantity * unitPrice;
                                price = CommonConstantClass.getFraction(price, salesData.Fraction);
                                totalPriceAmount += (price - tempFraction);
                            }
                            else if (checkedSales.TaxationMethod == 3) //3：外税
                            {
                                // Method 3 adds the untruncated amount and contributes no tax; the
                                // summary later shows dashes for subtotal and tax.
                                totalPriceAmount += price;
                            }
                            // The unit price always uses two decimals. The amount uses none for
                            // currency 0 and two otherwise. The culture decides the currency
                            // symbol and separators, and ReplaceComma processes the string
                            // further.
                            String priceString = CommonConstantClass.ReplaceComma(unitPrice.ToString("C2", culture));
                            excelObj.SetTextForRange(InvoicePrintingUnitPriceX, rowIndex + rowOffset, InvoicePrintingUnitPriceX, rowIndex + rowOffset, priceString);
                            string amountStr = string.Empty;
                            if (checkedSalesList[0].CurrencyFlag == 0)
                            {
                                amountStr = CommonConstantClass.ReplaceComma(price.ToString("C0", culture));
                            }
                            else
                            {
                                amountStr = CommonConstantClass.ReplaceComma(price.ToString("C2", culture));
                            }
                            excelObj.SetTextForRange(InvoicePrintingAmountX, rowIndex + rowOffset, InvoicePrintingAmountX, rowIndex + rowOffset, amountStr);
                            //備考
                            excelObj.SetTextForRange(InvoicePrintingRemarksX, rowIndex + rowOffset, InvoicePrintingRemarksX, rowIndex + rowOffset, salesData.Remarks);
                            // Both counters advance only for printed rows, so rows skipped by the
                            // ValidFlag rule do not count toward page breaks.
                            rowOffset++;
                            DetailRowCount++;
                        }
                        //端数処理
                        if (checkedSales.TaxationMethod == 1 && checkedSales.TaxCategory == 2)
                        {
                            // Category-2 tax per slip: getAmountTax on the slip's summed amounts,
                            // rounded with the first row's Fraction. Two rows of 500 give one
                            // calculation on 1000 instead of two on 500.
                            double tempAmountTax = 0;
                            double amount = 0;
                            amount = tempTotalTaxAmount;
                            tempAmountTax = checkedSales._consumptionTaxTableData.getAmountTax(amount);
                            totalTaxAmount += CommonConstantClass.getFraction(tempAmountTax, checkedSales.data[0].Fraction);
                            tempTotalTaxAmount = 0;
                        }
                        //金額
                        //各行の値引きを計算して、金額の欄に表示
                        SubTotalAmount += checkedSales.Discount;
                        if (checkedSales.Discount > 0)
                        {
                            string strLogDiscount = string.Format("{0}", checkedSales.SlipNum);
                        }
                    }
                }

                //新ナンバーの値引きの計算

                if (SubTotalAmount != 0)
                {
                    // Negating makes a discount of 500 print as -500 and reduce each grand total
                    // by 500.
                    SubTotalAmount *= -1;
                    string discountStr = string.Empty;
                    // With up to RowMax1st rows, the discount line goes to DiscountRow1st. With
                    // more, it goes to DiscountRow2st on the current later sheet, or on a newly
                    // copied sheet when the current one is exactly full. With RowMax1st 20 and
                    // RowMax2nd 30: 20 rows use DiscountRow1st, 35 rows stay on sheet 2, and
                    // exactly 50 rows create sheet 3.
                    if (DetailRowCount <= RowMax1st)
                    {
                        //１行目に"出精値引き"と印字（あれば）                        
                        excelObj.SetTextForRange(InvoicePrintingModelNamePosX, DiscountRow1st, InvoicePrintingModelNamePosX, DiscountRow1st, "出精値引き");
                        discountStr = CommonConstantClass.ReplaceComma(SubTotalAmount.ToString("C0", culture));
                        excelObj.SetTextForRange(InvoicePrintingAmountX, DiscountRow1st, InvoicePrintingAmountX, DiscountRow1st, discountStr);
                    }
                    else
                    {
                        if (RowMax2nd * (sheetIndex - 1) + RowMax1st <= DetailRowCount)
                        {
                            //既存のシートをコピー
                            sheetIndex++;
                            excelObj.ExcelSheetCopy(sheetIndex);
                            excelObj.SetSheetName(sheetIndex.ToString());     //シート名の変更
                        }
                        //１行目に"出精値引き"と印字（あれば）                        
                        excelObj.SetTextForRange(InvoicePrintingModelNamePosX, DiscountRow2st, InvoicePrintingModelNamePosX, DiscountRow2st, "出精値引き");
                        discountStr = CommonConstantClass.ReplaceComma(SubTotalAmount.ToString("C0", culture));
                        excelObj.SetTextForRange(InvoicePrintingAmountX, DiscountRow2st, InvoicePrintingAmountX, DiscountRow2st, discountStr);
                    }
                }

                //消費税
                //'合計金額を足して23.3で表示
                string tax_wording = string.Empty;
                // Method 1 with category 3 sets the tax total here. The row loop added no tax for
                // this category, and validation gives every slip the same category. Equal rates
                // give one calculation on totalPriceAmount. Mixed rates group
                // TotalAmountForNewSlipNum by 税率 and round each group separately; for example,
                // 1000 at 0.1 and 500 at 0.08 give 100 and 40 before rounding.
                if (checkedSalesList[0].TaxationMethod == 1 && checkedSalesList[0].TaxCategory == 3)
                {
                    bool isZeiritsuEqual = true;
                    // Pairwise scan of 税率 across all ticked entries; the first difference leaves
                    // both loops.
                    for (int index = 0; index < checkedSalesList.Count; index++)
                    {
                        SalesListDatas slipA = checkedSalesList[index];
                        for (int index2 = 0; index2 < checkedSalesList.Count; index2++)
                        {
                            SalesListDatas slipB = checkedSalesList[index2];
                            if (slipA._consumptionTaxTableData.税率 != slipB._consumptionTaxTableData.税率)
                            {
                                isZeiritsuEqual = false;
                                break;
                            }
                        }
                        if (isZeiritsuEqual == false)
                        {
                            break;
                        }
                    }
                    if (isZeiritsuEqual)
                    {
                        double tempTaxAmount = checkedSalesList[0]._consumptionTaxTableData.getAmountTax(totalPriceAmount);
                        totalTaxAmount = CommonConstantClass.getFraction(tempTaxAmount, checkedSalesList[0].data[0].Fraction);
                    }
                    else
                    {
                        // Keyed by 税率; each value is the sum of TotalAmountForNewSlipNum over all
                        // ticked entries with that rate.
                        var dictionaryZeiritsu = new Dictionary<decimal, double>();
                        foreach (SalesListDatas checkedsalesData in checkedSalesList)
                        {
                            var containCheck = dictionaryZeiritsu.ContainsKey(checkedsalesData._consumptionTaxTableData.税率);
                            if (!containCheck)
                            {
                                dictionaryZeiritsu[checkedsalesData._consumptionTaxTableData.税率] = checkedsalesData.TotalAmountForNewSlipNum;
                            }
                            else
                            {
                                dictionaryZeiritsu[checkedsalesData._consumptionTaxTableData.税率] = dictionaryZeiritsu[checkedsalesData._consumptionTaxTableData.税率] + checkedsalesData.TotalAmountForNewSlipNum;
                            }
                        }
                        foreach (var key in dictionaryZeiritsu.Keys)
                        {
                            double totalAmount = dictionaryZeiritsu[key];
                            double taxValue = (totalAmount * (double)key);
                            totalTaxAmount += CommonConstantClass.getFraction(taxValue, checkedSalesList[0].data[0].Fraction);
                        }
                    }
                }
                string subtotalStr = string.Empty;
                string taxStr = string.Empty;
                string sumTaxIncluded = string.Empty;    //sumMoney
                // Methods 2 and 3 show dashes for subtotal and tax. The grand total is still price
                // plus tax plus the negated discount.
                if (taxationMethod == 2 || taxationMethod == 3)
                {
                    subtotalStr = "－";
                    taxStr = "－";
                }
                else
                {
                    subtotalStr = totalPriceAmount.ToString("C0", culture);
                    taxStr = totalTaxAmount.ToString("C0", culture);
                }
                //金額
                if (checkedSalesList[0].CurrencyFlag == 0)
                {
                    // The grand total has no decimals for currency 0 and two decimals for other
                    // currencies.
                    sumTaxIncluded = (totalPriceAmount + totalTaxAmount + SubTotalAmount).ToString("C0", culture);
                }
                else
                {
                    sumTaxIncluded = (totalPriceAmount + totalTaxAmount + SubTotalAmount).ToString("C2", culture);
                }


                // When rowIndex still equals InvoicePrintingStartRow, no page break happened, so
                // totals go to TotalRow1st; otherwise they go to TotalRow2nd. Subtotal and tax
                // cells are filled only for currency 0, the grand total for every currency. The
                // wording row is chosen the same way.
                int wordingCol = 0;
                int candidateRow = 0;
                //ExcelObject は2行目をシートを上書きするみたいなので、2枚目の初回。
                if (rowIndex == InvoicePrintingStartRow)
                {
                    if (checkedSalesList[0].CurrencyFlag == 0)
                    {
                        cellText = CommonConstantClass.ReplaceComma(subtotalStr);

                        excelObj.SetTextForRange(TotalTaxCol, TotalRow1st, TotalTaxCol, TotalRow1st, cellText);
                        cellText = CommonConstantClass.ReplaceComma(taxStr);
                        excelObj.SetTextForRange(AmountCol, TotalRow1st, AmountCol, TotalRow1st, cellText);
                    }
                    cellText = CommonConstantClass.ReplaceComma(sumTaxIncluded);
                    excelObj.SetTextForRange(TotalAmountCol, TotalRow1st, TotalAmountCol, TotalRow1st, cellText);
                    wordingCol = taxWordingColIndex;
                    candidateRow = taxWording1stRowIndex;
                }
                else//小計、合計欄の計算と注意喚起
                {
                    if (checkedSalesList[0].CurrencyFlag == 0)
                    {
                        cellText = CommonConstantClass.ReplaceComma(subtotalStr);
                        excelObj.SetTextForRange(TotalTaxCol, TotalRow2nd, TotalTaxCol, TotalRow2nd, cellText);
                        cellText = CommonConstantClass.ReplaceComma(taxStr);
                        excelObj.SetTextForRange(AmountCol, TotalRow2nd, AmountCol, TotalRow2nd, cellText);
                    }
                    cellText = CommonConstantClass.ReplaceComma(sumTaxIncluded);
                    excelObj.SetTextForRange(TotalAmountCol, TotalRow2nd, TotalAmountCol, TotalRow2nd, cellText);
                    wordingCol = taxWordingColIndex;
                    candidateRow = taxWording2ndRowIndex;
                }
                //注意喚起
                if (checkedSalesList[0].TaxationMethod == 2 && checkedSalesList[0].CurrencyFlag == 0)
                {
                    // The tax-inclusive notice is written only for method 2 in currency 0, at the
                    // wording position chosen above.
                    tax_wording = "※本請求書は税込表記になります";
                    excelObj.SetTextForRange(wordingCol, candidateRow, wordingCol, candidateRow, tax_wording);
                }

                // The header fields are written on sheet 1 however many detail sheets exist.
                excelObj.ActivateSheet(1);
                string postCode = string.Format("{0}", _billingMasterData.PostCode);
                // The address block starts at row 2 and moves down one row per written line, so an
                // empty Address2 moves the following lines up by one.
                int templateRow = 2;
                // Currency 0 prints post code, Address1, optional Address2, then name and title.
                // Other currencies print name with an empty title, Address1, optional Address2,
                // post code and country.
                if (checkedSalesList[0].CurrencyFlag == 0)
                {
                    //住所欄
                    excelObj.SetTextForRange(AddressCol, templateRow, AddressCol, templateRow, postCode);
                    templateRow++;
                    excelObj.SetTextForRange(AddressCol, templateRow, AddressCol, templateRow, _billingMasterData.Address1);
                    //'２行目を使用していない顧客対策
                    if (!String.IsNullOrEmpty(_billingMasterData.Address2))
                    {
                        templateRow++;
                        excelObj.SetTextForRange(AddressCol, templateRow, AddressCol, templateRow, _billingMasterData.Address2);
                    }
                    //企業名
                    string companyName = _billingMasterData.BillingName;
                    string titleStr = string.Empty;
                    companyName = CommonConstantClass.changeCompanyAcronym(companyName);
                    if (checkedSalesList[0].CurrencyFlag == 0)
                    {
                        titleStr = _billingMasterData.Title;
                    }
                    templateRow++;
                    string addressee = string.Format("{0} {1}", companyName, titleStr);
                    excelObj.SetTextForRange(AddressCol, templateRow, AddressCol, templateRow, addressee);
                }
                else
                {
                    //企業名
                    string companyName = _billingMasterData.BillingName;
                    string titleStr = string.Empty;
                    companyName = CommonConstantClass.changeCompanyAcronym(companyName);

                    string addressee = string.Format("{0} {1}", companyName, titleStr);
                    excelObj.SetTextForRange(AddressCol, templateRow, AddressCol, templateRow, addressee);
                    templateRow++;
                    //住所欄
                    excelObj.SetTextForRange(AddressCol, templateRow, AddressCol, templateRow, _billingMasterData.Address1);
                    //'２行目を使用していない顧客対策
                    if (!String.IsNullOrEmpty(_billingMasterData.Address2))
                    {
                        templateRow++;
                        excelObj.SetTextForRange(AddressCol, templateRow, AddressCol, templateRow, _billingMasterData.Address2);
                    }
                    // The leading apostrophe makes Excel store the post code as text instead of a
                    // number.
                    string tempstr = string.Format("'{0}", postCode);
                    templateRow++;
                    excelObj.SetTextForRange(AddressCol, templateRow, AddressCol, templateRow, tempstr);
                    templateRow++;
                    excelObj.SetTextForRange(AddressCol, templateRow, AddressCol, templateRow, _billingMasterData.Country);
                }
                //締日
                int tighten = int.Parse(_billingMasterData.Tighten1);
                string tightenString = string.Empty;
                if (tighten == 0)
                {
                    tightenString = "都度";
                }
                else
                {
                    DateTime customBillingDate3 = tempSalesData.BillingDate.Value;
                    int tempDay = customBillingDate3.Day;
                    tightenString = tempDay.ToString();
                }
                // Row 13 holds the header fields. The closing day is written for currency 0 only;
                // invoice number, billing date and customer code are written for every currency.
                if (checkedSalesList[0].CurrencyFlag == 0)
                {
                    excelObj.SetTextForRange(TightenCol, 13, TightenCol, 13, tightenString);
                }
                //請求書番号
                excelObj.SetTextForRange(BillNumCol, 13, BillNumCol, 13, 請求書番号.ToString());
                //請求日
                DateTime customBillingDate4 = tempSalesData.BillingDate.Value;
                excelObj.SetTextForRange(ClaimDateCol, 13, ClaimDateCol, 13
                    , customBillingDate4.ToString("yyyy/MM/dd"));
                //客
                excelObj.SetTextForRange(CustomersCodeCol, 13, CustomersCodeCol, 13, tempSalesData.data[0].CustomersCode);
                //左下の表
                if (checkedSalesList[0].CurrencyFlag == 0)
                {
                    // For method 2 the amount cell adds tax back because the price total is
                    // tax-exclusive there, and tax shows "-". Other methods show price and tax
                    // separately. The claim cell adds the negated discount. Non-zero currencies
                    // fill only TitleAmountCol, with a two-decimal grand total.
                    if (taxationMethod == 2)
                    {
                        cellText = CommonConstantClass.ReplaceComma((totalPriceAmount + totalTaxAmount).ToString("C0", culture));
                        excelObj.SetTextForRange(TitleAmountCol, 13, TitleAmountCol, 13, cellText);
                        excelObj.SetTextForRange(TitleTaxCol, 13, TitleTaxCol, 13, "-");
                    }
                    else
                    {
                        // This ReplaceComma overload takes the number and the format directly,
                        // without the culture passed elsewhere.
                        cellText = CommonConstantClass.ReplaceComma(totalPriceAmount, "C0");
                        excelObj.SetTextForRange(TitleAmountCol, 13, TitleAmountCol, 13, cellText);
                        cellText = CommonConstantClass.ReplaceComma(totalTaxAmount.ToString("C0", culture));
                        excelObj.SetTextForRange(TitleTaxCol, 13, TitleTaxCol, 13, cellText);
                    }
                    cellText = CommonConstantClass.ReplaceComma((totalPriceAmount + totalTaxAmount + SubTotalAmount).ToString("C0", culture));
                    excelObj.SetTextForRange(TitleClaimCol, 13, TitleClaimCol, 13, cellText);
                }
                else
                {
                    cellText = CommonConstantClass.ReplaceComma((totalPriceAmount + totalTaxAmount + SubTotalAmount).ToString("C2", culture));
                    excelObj.SetTextForRange(TitleAmountCol, 13, TitleAmountCol, 13, cellText);
                }

                // Deletes the sheet named 請求書テンプレート (2) before protection and save.
                excelObj.DeleteSheet("請求書テンプレート (2)");
                int sheetCount = excelObj.getSheetCount();
                // Sheets are numbered from 1. Each remaining sheet is activated and then passed to
                // setSheetProtection once.
                for (int i = 0; i < sheetCount; i++)
                {
                    excelObj.ActivateSheet(i + 1);
                    excelObj.setSheetProtection(string.Empty);
                }
                // Saved before the commit, so a failure while saving rolls back the invoice
                // insert.
                excelObj.ExcelSave();
                excelObj.ActivateSheet(1);
                // Leaves the workbook open and visible on sheet 1 for the user.
                excelObj.Visible(true);
                // The commit and the list reload through SearchData run only while the transaction
                // is still active.
                if (db.isTransaction())
                {
                    db.Commit();
                    SearchData();
                }
            }
            catch (Exception ex)
            {
                // On failure the book is closed first, then the transaction is rolled back.
                if (excelObj != null)
                {
                    excelObj.CloseBook();
                }
                if (db != null && db.isTransaction())
                {
                    db.Rollback();
                }
                // Every exception, including the nullable, parse and file-move cases, ends here
                // with its message and is not rethrown.
                MessageBox.Show(ex.Message, Application.ProductName,
                                    MessageBoxButtons.OK, MessageBoxIcon.Error,
                                    MessageBoxDefaultButton.Button1);
            }
            finally
            {
                // Runs on every exit, including the early validation returns. Excel is released
                // and the connection disconnected whenever those objects were created.
                if (excelObj != null)
                {
                    excelObj.Release();
                }
                if (db != null)
                {
                    db.Disconnect();
                }
            }
        }
    }
}
