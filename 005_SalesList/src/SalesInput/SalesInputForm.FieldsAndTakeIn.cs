/*
 * Keeps the sales-input form's shared state and print-layout constants, and loads a set of
 * selected process rows into the form. Reflection checks that every row has the same customer ID
 * and billing number. It merges the rows' estimate numbers, quote numbers and memos into text
 * boxes, selects the customer, salesperson and billing entries, and turns each row into a
 * SalesInputData line in the grid. As it goes, it records the values it set in
 * _instructionsNumberData as a baseline. The radio-button handlers compare the current
 * registration and send choices with that baseline and turn their group boxes red when they
 * differ.
 */
using CommonClassLib;
using CommonControlsLib.Controls;
using DatType;
using DatType.MasterCustomerReg;
using MasutaMentenansu;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Drawing;
using System.Windows.Forms;

namespace SalesInput
{
    public partial class SalesInputForm : Form
    {
        #region フィールド

        #region 国後色設定

        /// <summary>
        /// Foreground colour for a label or group box whose value differs from the loaded baseline;
        /// beforeColor below is the colour restored when it matches again.
        /// </summary>
        private static Color changeColor = Color.Red;
        private static Color beforeColor = Color.Black;

        /// <summary>
        /// Cell background paired with the label colours above.
        /// </summary>
        private static Color beforeCellColor = Color.White;

        #endregion 国後色設定

        private static int OtherCode = 14;
        private static string clmUnitPriceDefaultCellStyleFormat_EnDouble = "C2";
        private static DateTime Threshold_Date_Entry = new DateTime(2013, 3, 27);
        
        /// <summary>
        /// 英文フォーマットで金額を表記する際に使う
        /// </summary>
        private static string EnStringFormat = "\\ {0:#,0}";

        /// <summary>
        /// ドル表記で金額を表記する際に使う
        /// </summary>
        private static string DolStringFormat = "$ {0:#,0.00}";

        /// <summary>
        /// Chooses between inserting a new slip and updating an existing one; Reflection reads it
        /// to decide whether the previous lines must be queued for deletion.
        /// </summary>
        private SalesInputFormType _type;
        /// <summary>
        /// _SalesListDatas holds the lines currently shown in the grid; _DeleteSalesListDatas
        /// collects lines replaced in update mode so they can be removed.
        /// </summary>
        private List<SalesInputData> _SalesListDatas, _DeleteSalesListDatas, _copyBuffer;
        private List<int> _ProvisionalIDList;
        /// <summary>
        /// _isInstructionsNumber stays false until Reflection finishes, so the change-colour
        /// handlers do nothing before a baseline exists.
        /// </summary>
        private bool _isClose, _isRate, _isInstructionsNumber;
        private int _SlipNum;
        /// <summary>
        /// Snapshot of the values Reflection placed on the form, used to detect later edits.
        /// </summary>
        private InstructionsNumberData _instructionsNumberData;
        private SalesInputDataForTerms _searchData;
        private DataRowCollection _DetailDatas;
        private MasterCustomerRegData _MasterCustomerRegData;
        private ConsumptionTaxTableData _consumptionTaxTableData;
        private BillingMasterData _billingMasterData;
        
        #endregion

        /// <summary>
        /// Column and row positions where the tax wording is written on the first and following
        /// invoice pages.
        /// </summary>
        private static int taxWordingColIndex = 54;
        private static int taxWording1stRowIndex = 36;
        private static int taxWording2ndRowIndex = 28;

        /// <summary>
        /// 単価の種別
        /// </summary>
        private enum _UnitPriceType
        {
            /// <summary>単価</summary>
            UnitPriceTypeA = 0,
            /// <summary>単価（税抜）</summary>
            UnitPriceTypeB = 1,
            /// <summary>単価（税込）</summary>
            UnitPriceTypeC = 2,
            /// <summary>単価（税込・外税）</summary>
            UnitPriceTypeD = 3,
        }

        /// <summary>
        /// 編集か新規登録かをわける
        /// </summary>
        private enum SalesInputFormType
        {
            /// <summary>
            /// Numeric values are explicit, so any code that stores or compares them as integers
            /// keeps working if members are reordered.
            /// </summary>
            SalesInputFormType_Insert = 0,
            SalesInputFormType_UpData = 1,
        }

        /// <summary>
        /// Read once when the class is first used, from the NAS general-affairs path in the global
        /// settings.
        /// </summary>
        private static string NETWORK_FILE_PATH = CommonClassLib.Globals.InitParam.NAS.GeneralAffairsPath;

        /// <summary>
        /// Column offsets for each field of a printed invoice line, left to right: model name,
        /// quantity, unit, unit price, amount, remarks.
        /// </summary>
        private static int InvoicePrintingModelNamePosX = 4;
        private static int InvoicePrintingQuantityPosX = 33;
        private static int InvoicePrintingUnitX = 37;
        private static int InvoicePrintingUnitPriceX = 40;
        private static int InvoicePrintingAmountX = 50;
        private static int InvoicePrintingRemarksX = 60;

        /// <summary>
        /// 文言が始まるセル位置
        /// </summary>
        private static int InvoicePrintingStartRow = 16;
        /// <summary>
        /// Rows on continuation pages start at row 2, because those pages have no header block.
        /// </summary>
        private static int InvoicePrintingStartRow2nd = 2;

        /// <summary>
        /// Maximum detail lines on the first page (18) and on each later page (24).
        /// </summary>
        private static int RowMax1st = 18;
        private static int RowMax2nd = 24;

        /// <summary>
        /// Row of the totals line on the first page (34) and on later pages (26).
        /// </summary>
        private static int TotalRow1st = 34;
        private static int TotalRow2nd = 26;
        private static int AbstractCol = 8;

        /// <summary>
        /// 値引きのrow
        /// </summary>
        private static int DiscountRow1st = TotalRow1st - 1;
        /// <summary>
        /// Always one row above the totals row, so 25 on later pages and, through DiscountRow1st,
        /// 33 on the first page.
        /// </summary>
        private static int DiscountRow2st = TotalRow2nd - 1;

        private static int TotalTaxCol = 33;
        private static int AmountCol = 46;
        private static int TotalAmountCol = 59;
        private static int AddressCol = 4;
        private static int DateCol = 36;

        private static int CustomerCodeCol = 44;
        private static int SalesCol = 53;
        private static int SlipNuCol = 61;

        /// <summary>
        /// Template used for yen output; the next constant names the one used for dollar output.
        /// </summary>
        private static string DELIVERY_EN_FileTemplateName = "納品書テンプレート.xls";

        private static string DELIVERY_DOL_FileTemplateName = "納品書テンプレート _English.xls";

        /// <summary>
        /// Fills the form from the given rows and rebuilds the grid; any exception is caught and
        /// shown in a message box instead of being thrown.
        /// </summary>
        private void Reflection(List<DataRow> DataRowCollectionList)
        {
            try
            {
                // An empty list shows an error and returns before any field or the baseline
                // changes.
                if (DataRowCollectionList.Count == 0)
                {
                    ShowDefaultErrorMessageBox("データが見つかりませんでした");
                    return;
                }

                // The baseline is recreated before the consistency check, so a rejected list still
                // leaves it empty.
                _instructionsNumberData = new InstructionsNumberData();

                DataRow dataRow = null;
                // Compares every pair of rows. The first customer-ID or billing-number mismatch
                // shows an error and returns before anything is displayed, so only
                // single-customer, single-billing selections are loaded.
                for (int i = 0; i < DataRowCollectionList.Count; i++)
                {
                    dataRow = DataRowCollectionList[i];

                    string customerID = dataRow["顧客id"].ToString();
                    string billingNo = dataRow["請求先no"].ToString();
                    for (int j = i + 1; j < DataRowCollectionList.Count; j++)
                    {
                        DataRow checkDataRow = DataRowCollectionList[j];
                        string checkCustomerID = checkDataRow["顧客id"].ToString();
                        string checkbillingNo = checkDataRow["請求先no"].ToString();

                        if (!customerID.Equals(checkCustomerID))
                        {
                            ShowDefaultErrorMessageBox("顧客IDが一致しません");
                            return;
                        }
                        if (!billingNo.Equals(checkbillingNo))
                        {
                            ShowDefaultErrorMessageBox("請求先NOが一致しません");
                            return;
                        }

                    }
                }

                // The first row supplies the customer, salesperson and billing values; the loop
                // above showed that all rows agree on customer and billing.
                dataRow = DataRowCollectionList[0];
                string estimationNumber = string.Empty;
                string processMemo = string.Empty;
                string costQuoteNo = string.Empty;

                foreach (DataRow row in DataRowCollectionList)
                {
                    // This is a substring test, so an empty estimate number is never appended, and
                    // neither is one already contained in the collected text. For example, "12" is
                    // skipped once "123" is present.
                    if (estimationNumber.IndexOf(row["見積番号"].ToString()) == -1)
                    {
                        estimationNumber += row["見積番号"].ToString();
                        estimationNumber += Environment.NewLine;

                        // Appends the new estimate number to the quote-number text. The extra
                        // quote numbers gathered from earlier rows are kept.
                        costQuoteNo += row["見積番号"].ToString();
                        costQuoteNo += Environment.NewLine;
                    }

                    //見積書管理サブ画面で記入した番号
                    costQuoteNo = setDataRowData(row, "見積書1no", costQuoteNo);
                    // Each of the four quote-number columns written in the quote-management
                    // sub-screen is merged into the same text through setDataRowData.
                    costQuoteNo = setDataRowData(row, "見積書2no", costQuoteNo);
                    costQuoteNo = setDataRowData(row, "見積書3no", costQuoteNo);
                    costQuoteNo = setDataRowData(row, "見積書4no", costQuoteNo);

                    string columnName = "売上連絡用メモ";
                    if (row.Table.Columns.Contains(columnName))
                    {
                        // The memo column is optional; when present, the same substring check
                        // keeps repeated memos from being added twice.
                        if (processMemo.IndexOf(row[columnName].ToString()) == -1)
                        {
                            processMemo += row[columnName].ToString();
                            processMemo += Environment.NewLine;
                        }
                    }
                }

                tbx_EstimateNum.Text = estimationNumber;
                txb_CostQuoteNo.Text = costQuoteNo;
                txb_ProcessMemo.Text = processMemo;

                // Finds the combo item whose code matches the row's customer ID, shows its Id as
                // the customer code, and records that Id in the baseline.
                foreach (CustomComboBoxItemType item in cmb_CustomerName.Items)
                {
                    if (item._Code.Equals(dataRow["顧客id"].ToString()))
                    {
                        cmb_CustomerName.ItemSelect(item.Id);
                        tbx_CustomerCode.Text = item.Id;
                        _instructionsNumberData.CustomerID = tbx_CustomerCode.Text;
                        label4.ForeColor = beforeColor;
                        break;
                    }
                }

                if (dataRow["営業担当者"] != null)
                {
                    _instructionsNumberData.SalesRepresentative = dataRow["営業担当者"].ToString();
                    cmb_Sales.ItemSelect(_instructionsNumberData.SalesRepresentative);
                    label5.ForeColor = beforeColor;
                }

                // If no billing destination is registered for the selected customer, the user is
                // told to register one and the form is closed.
                if (!this.setBillingData(int.Parse(this.cmb_CustomerName.SelectedItem._Code)))
                {
                    string message = "顧客に対して、請求先が登録されていません。" + System.Environment.NewLine + "顧客登録画面で請求先を登録してください";
                    ShowDefaultErrorMessageBox(message);
                    Close();
                }

                // Setting the billing number also recalculates the billing date and payment date
                // from the customer master data fetched by getBillingData. Both dates are cleared
                // first, and the results are stored in the baseline.
                if (dataRow["請求先no"] != null)
                {
                    string billingNo = dataRow["請求先no"].ToString();
                    if (!string.IsNullOrEmpty(billingNo))
                    {
                        this.cmb_Billing.ItemSelect(billingNo);
                        this.txb_Billing.Text = billingNo;
                        _instructionsNumberData.BillingID = this.txb_Billing.Text;
                        label14.ForeColor = beforeColor;

                        this.dtp_BillingDate.Value = null;
                        this.dtp_DatePayment.Value = null;
                        this.getBillingData(int.Parse(this.cmb_Billing.SelectedItem.Id));
                        _instructionsNumberData.BillingDate = this.setBillingDate(_MasterCustomerRegData);
                        label11.ForeColor = beforeColor;
                        _instructionsNumberData.DatePayment = this.setDatePayment(_MasterCustomerRegData);
                        label12.ForeColor = beforeColor;
                    }
                }

                List<SalesInputData> SalesListDatas = new List<SalesInputData>();
                bool IsZeroTaxTotalAdd = false;
                // Taxation method "2" means the row's unit price already includes tax, so the
                // tax-excluded price must be derived from it.
                if (this.cmb_TaxationMethod.SelectedItem.Id.Equals("2"))
                {
                    IsZeroTaxTotalAdd = true;
                }
                else
                {
                    IsZeroTaxTotalAdd = false;
                }

                // Builds one grid line for each row. Fields whose text does not parse keep the
                // defaults of a new SalesInputData.
                foreach (DataRow row in DataRowCollectionList)
                {
                    SalesInputData addSalesListDatas = new SalesInputData();
                    // The slip number is copied only when the slip-number box is not empty.
                    if (!string.IsNullOrEmpty(this.tbx_SlipNum.Text))
                    {
                        addSalesListDatas.SlipNum = int.Parse(this.tbx_SlipNum.Text);
                    }
                    addSalesListDatas.MoreContent = row["売上項目id"].ToString();
                    addSalesListDatas.MoreNum = null;

                    string hinName = string.Empty;
                    string detailsName = string.Empty;

                    if (row["品名"] != null && !string.IsNullOrEmpty(row["品名"].ToString()))
                    {
                        hinName = row["品名"].ToString();
                    }

                    if (row["詳細名称"] != null && !string.IsNullOrEmpty(row["詳細名称"].ToString()))
                    {
                        detailsName = row["詳細名称"].ToString();
                    }

                    // If only one of the item name and the detail name is present, it is used
                    // alone; if both are present, they are joined. For example, "Bolt" and "M6"
                    // give "Bolt,M6".
                    if (string.IsNullOrEmpty(hinName)
                        || string.IsNullOrEmpty(detailsName))
                    {
                        string modelName = string.Empty;
                        if (!string.IsNullOrEmpty(hinName))
                        {
                            modelName = hinName;
                        }
                        if (!string.IsNullOrEmpty(detailsName))
                        {
                            modelName = detailsName;
                        }

                        addSalesListDatas.ModelName = modelName;
                    }
                    else
                    {
                        addSalesListDatas.ModelName = string.Format("{0},{1}", hinName, detailsName);
                    }

                    int quantity = 0;
                    // Quantity and unit must parse as whole numbers; a value such as "2.5" leaves
                    // the field unset.
                    bool isQuantity = int.TryParse(row["数量"].ToString(), out quantity);
                    if (isQuantity)
                    {
                        addSalesListDatas.Quantity = quantity;
                    }

                    int unit = 0;
                    bool isUnit = int.TryParse(row["単位"].ToString(), out unit);
                    if (isUnit)
                    {
                        addSalesListDatas.Unit = unit;
                    }

                    if (IsZeroTaxTotalAdd)
                    {
                        //消費税込の単価が入っているため、税抜に計算しなおす必要がある
                        decimal unitPrice = 0;
                        bool isUnitPrice = decimal.TryParse(row["単価"].ToString(), out unitPrice);
                        if (isUnitPrice)
                        {
                            addSalesListDatas.UnitPriceTax = (double)unitPrice;
                        }

                        // Divides by the consumption-tax factor. If the factor were 1.1, a
                        // tax-included 1100 would give 1000. An unparsable price leaves
                        // UnitPriceTax at its default before the division.
                        addSalesListDatas.UnitPrice = addSalesListDatas.UnitPriceTax / (double)this._consumptionTaxTableData.消費税;
                    }
                    else
                    {
                        decimal unitPrice = 0;
                        bool isUnitPrice = decimal.TryParse(row["単価"].ToString(), out unitPrice);
                        if (isUnitPrice)
                        {
                            addSalesListDatas.UnitPrice = (double)unitPrice;
                        }

                        // Multiplies by the same factor in the other direction: with a factor of
                        // 1.1, a tax-excluded 1000 gives a tax-included 1100.
                        addSalesListDatas.UnitPriceTax = addSalesListDatas.UnitPrice * (double)this._consumptionTaxTableData.消費税;
                    }

                    addSalesListDatas.ProcessName = row["工程名"].ToString();

                    int revenueItemId = 0;
                    bool isRevenueItemId = int.TryParse(row["売上項目id"].ToString(), out revenueItemId);
                    if (isRevenueItemId)
                    {
                        addSalesListDatas.RevenueItemId = revenueItemId;
                    }

                    int processDetailsNo = 0;
                    bool isProcessDetailsNo = int.TryParse(row["工程詳細no"].ToString(), out processDetailsNo);
                    if (isProcessDetailsNo)
                    {
                        addSalesListDatas.ProcessDetailsNo = processDetailsNo;
                    }

                    addSalesListDatas.ProcessMoreName = row["工程詳細名"].ToString();

                    string columnName = "指示書no";
                    if (row.Table.Columns.Contains(columnName))
                    {
                        // Every line keeps its own instruction number.
                        addSalesListDatas.InstructionsNo = row[columnName].ToString();
                    }

                    SalesListDatas.Add(addSalesListDatas);
                    // A deep copy goes into the baseline, so later edits to the grid line do not
                    // change the recorded original.
                    _instructionsNumberData.salesListDatas.Add(addSalesListDatas.DeepCopy());
                }

                // In update mode, the lines already on the slip are queued for deletion before the
                // new list replaces them.
                if (_type == SalesInputFormType.SalesInputFormType_UpData)
                {
                    foreach (SalesInputData data in _SalesListDatas)
                    {
                        _DeleteSalesListDatas.Add(data);
                    }
                }

                _SalesListDatas = SalesListDatas;

                // The grid is cleared and redrawn from the new list, so it matches _SalesListDatas
                // row for row.
                grid.Rows.Clear();
                foreach (SalesInputData data in _SalesListDatas)
                {
                    setGridData(data);
                }

                // The document date is not part of the loaded data, so the baseline holds null for
                // it.
                _instructionsNumberData.DocumentDate = null;

                setUnitPrice();

                // Set last, so the change handlers start comparing only after the whole baseline
                // has been filled.
                this._isInstructionsNumber = true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message,
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Hand,
                                MessageBoxDefaultButton.Button1);
            }
        }

        #region チェックボックスが変動したら指示書番号に変更があったか判断する

        /// <summary>
        /// Maps the radio choice to 1 for real and 0 otherwise, compares it with the baseline
        /// registration status, and colours the group box red when they differ.
        /// </summary>
        private void rbt_Real_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                if (this._isInstructionsNumber &&
                    this._instructionsNumberData.RegistrationStatus != null)
                {
                    int registrationStatus = 0;
                    if (rbt_Real.Checked)
                    {
                        registrationStatus = 1;
                    }
                    else
                    {
                        registrationStatus = 0;
                    }

                    if (this._instructionsNumberData.RegistrationStatus != registrationStatus ||
                        this._instructionsNumberData.RegistrationStatus == null)
                    {
                        this.grb_RegistrationStatus.ForeColor = changeColor;
                    }
                    else
                    {
                        this.grb_RegistrationStatus.ForeColor = beforeColor;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message,
                        Application.ProductName,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Hand,
                        MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 送りチェックのステータスチェック
        /// </summary>
        private void checkSendStatus()
        {
            // Same comparison as for the registration status: Send maps to 1, anything else to 0,
            // and nothing happens until a baseline with a send status exists.
            if (this._isInstructionsNumber &&
                    this._instructionsNumberData.sendStatus != null)
            {
                int sendStatus = 0;
                if (rbt_Send.Checked)
                {
                    sendStatus = 1;
                }
                else
                {
                    sendStatus = 0;
                }

                if (this._instructionsNumberData.sendStatus != sendStatus ||
                    this._instructionsNumberData.sendStatus == null)
                {
                    this.sendStatusBox.ForeColor = changeColor;
                }
                else
                {
                    this.sendStatusBox.ForeColor = beforeColor;
                }
            }
        }

        /// <summary>
        /// Both send radio buttons share checkSendStatus, so the colour is updated whichever of
        /// them changes.
        /// </summary>
        private void rbt_Send_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                checkSendStatus();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message,
                        Application.ProductName,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Hand,
                        MessageBoxDefaultButton.Button1);
            }
        }

        private void rbt_NotSend_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                checkSendStatus();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message,
                        Application.ProductName,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Hand,
                        MessageBoxDefaultButton.Button1);
            }
        }

        #endregion チェックボックスが変動したら指示書番号に変更があったか判断する
    }
}
