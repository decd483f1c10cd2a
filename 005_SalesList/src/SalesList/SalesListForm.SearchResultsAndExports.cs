/*
 * Groups database rows for sales and billing by slip, reads the form's search controls into
 * criteria, fills grid_A with one summary row per group, and writes the grouped data to a
 * YAYOIKAIKEI export text file. Either expansion method rebuilds the shared _SalesListDatas
 * dictionary, in which each group takes its header fields from its first row and keeps a list of
 * detail items, one per row. setGrid_A_Data, grid_A_CellContentClick and btn_YayoiExport_Click all
 * read that dictionary, so an expansion must run before them. The export also reads _searchData,
 * which set売上一覧画面検索条件 fills. Event handlers catch exceptions and show the message in an error
 * dialog.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using System.Data;
using System.IO;
using CommonClassLib;
using CommonProcessLib;
using System.Globalization;
using CommonControlsLib.Controls;

namespace SalesList
{
    public partial class SalesListForm : Form
    {
        #region---□請求額データ取得
        /// <summary>
        /// 展開検索データ取得
        /// </summary>
        private void expansionSearchDataForNoDeleteOnly(DataRowCollection dataRows)
        {
            // ＤＢから取得した顧客情報を展開する
            _SalesListDatas = new Dictionary<string, SalesListDatas>();
            // Each row is one detail line. Rows that share a slip number go into one
            // SalesListDatas, keyed by the slip number as a string, so deleted and live rows on
            // the same slip end up in the same group.
            foreach (DataRow row in dataRows)
            {
                int slipNum = int.Parse(row["伝票番号"].ToString());
                SalesListDatas datas = null;
                string key = slipNum.ToString();
                // Finds an existing group by scanning the keys. datas is set back to null after
                // each key that does not match, so it is null after the loop unless a key matched.
                // For example, with keys "5" and "7" and a key of "7", the loop breaks holding
                // group 7.
                foreach (string i in _SalesListDatas.Keys)
                {
                    datas = _SalesListDatas[i];
                    if (i.Equals(key))
                    {
                        break;
                    }
                    datas = null;
                }
                // Only the first row seen for a key creates the group and sets its header fields.
                // Later rows with the same key only add detail items, so their header columns are
                // ignored.
                if (datas == null)
                {
                    string dicKey = key;
                    datas = new SalesListDatas();
                    _SalesListDatas.Add(dicKey, datas);
                    datas.SlipNum = slipNum;
                    datas.DeliveryDate = DateTime.Parse(row["伝票日付"].ToString());
                    datas.CustomerID = row["顧客id"].ToString();
                    // An empty column leaves Discount, TaxationMethod or TaxCategory at its
                    // default. Non-empty text that is not an integer throws from int.Parse and
                    // stops the whole expansion.
                    if (!string.IsNullOrEmpty(row["合計から値引"].ToString()))
                    {
                        datas.Discount = int.Parse(row["合計から値引"].ToString());
                    }
                    if (!string.IsNullOrEmpty(row["課税方法"].ToString()))
                    {
                        datas.TaxationMethod = int.Parse(row["課税方法"].ToString());
                    }
                    if (!string.IsNullOrEmpty(row["税区分"].ToString()))
                    {
                        datas.TaxCategory = int.Parse(row["税区分"].ToString());
                    }
                    datas.BillingDate = DateTime.Parse(row["請求日"].ToString());
                    // TryParse writes 0 into CurrencyFlag when the text is not an integer, and
                    // setGrid_A_Data treats 0 as yen.
                    int.TryParse(row["通貨フラグ"].ToString(), out datas.CurrencyFlag);
                    // An empty rate is stored as null, so "no rate" can be told apart from zero.
                    // Non-empty text that fails to parse becomes 0, because TryParse sets its out
                    // value to 0 on failure.
                    if (row["為替レート"] != null && !string.IsNullOrEmpty(row["為替レート"].ToString()))
                    {
                        double exchangeRate = 0;
                        double.TryParse(row["為替レート"].ToString(), out exchangeRate);
                        datas.ExchangeRate = exchangeRate;
                    }
                    else
                    {
                        datas.ExchangeRate = null;
                    }
                    // Only this variant copies SendStatus onto the group. expansionSearchData
                    // leaves the group's SendStatus unset, and each detail item gets its own copy
                    // in setDBDataFor詳細データ.
                    datas.SendStatus = int.Parse(row["送付状態"].ToString());
                    // Called after the header fields are set, so getTaxTableData receives the
                    // group with its tax and currency values already filled in.
                    getTaxTableData(datas);
                }
                // Every row adds a detail item, including the row that created the group. That
                // makes data[0] the first row's detail, which the grid and the export read for
                // names, dates and states.
                SalesListData data = new SalesListData();
                datas.data.Add(data);
                setDBDataFor詳細データ(data, row);
            }
        }

        /// <summary>
        /// 展開検索データ取得
        /// </summary>
        private void expansionSearchData(DataRowCollection dataRows)
        {
            // ＤＢから取得した顧客情報を展開する
            _SalesListDatas = new Dictionary<string, SalesListDatas>();
            // Works like expansionSearchDataForNoDeleteOnly, but the key also includes the invoice
            // number. The same slip number under two invoice numbers therefore becomes two
            // separate groups.
            foreach (DataRow row in dataRows)
            {
                int slipNum = int.Parse(row["伝票番号"].ToString());
                SalesListDatas datas = null;
                // The key combines the invoice number and the slip number through
                // SalesListDatasKeyFormat. grid_A_CellContentClick rebuilds this same format from
                // the grid cells to find the group again.
                string key = string.Format(SalesListDatasKeyFormat, row["請求書番号"].ToString(), slipNum);
                foreach (string i in _SalesListDatas.Keys)
                {
                    datas = _SalesListDatas[i];
                    if (i.Equals(key))
                    {
                        break;
                    }
                    datas = null;
                }
                if (datas == null)
                {
                    // Built the same way as key, so the stored key matches the one the lookup loop
                    // compares against.
                    string dicKey = string.Format(SalesListDatasKeyFormat, row["請求書番号"].ToString(), slipNum);
                    datas = new SalesListDatas();
                    _SalesListDatas.Add(dicKey, datas);
                    datas.SlipNum = slipNum;
                    datas.DeliveryDate = DateTime.Parse(row["伝票日付"].ToString());
                    datas.CustomerID = row["顧客id"].ToString();
                    if (!string.IsNullOrEmpty(row["合計から値引"].ToString()))
                    {
                        datas.Discount = int.Parse(row["合計から値引"].ToString());
                    }
                    if (!string.IsNullOrEmpty(row["課税方法"].ToString()))
                    {
                        datas.TaxationMethod = int.Parse(row["課税方法"].ToString());
                    }
                    if (!string.IsNullOrEmpty(row["税区分"].ToString()))
                    {
                        datas.TaxCategory = int.Parse(row["税区分"].ToString());
                    }
                    datas.BillingDate = DateTime.Parse(row["請求日"].ToString());
                    int.TryParse(row["通貨フラグ"].ToString(), out datas.CurrencyFlag);
                    if (row["為替レート"] != null && !string.IsNullOrEmpty(row["為替レート"].ToString()))
                    {
                        double exchangeRate = 0;
                        double.TryParse(row["為替レート"].ToString(), out exchangeRate);
                        datas.ExchangeRate = exchangeRate;
                    }
                    else
                    {
                        datas.ExchangeRate = null;
                    }
                    getTaxTableData(datas);
                }
                SalesListData data = new SalesListData();
                datas.data.Add(data);
                setDBDataFor詳細データ(data, row);
            }
        }

        /// <summary>
        /// Copies one row's detail columns onto a detail item. Most numeric and date columns go
        /// through TryParse and keep the item's previous value when parsing fails. 伝票番号 and 送付状態
        /// use int.Parse and throw on empty or non-numeric text.
        /// </summary>
        private void setDBDataFor詳細データ(SalesListData salesListData, DataRow row)
        {
            salesListData.ClaimNo = row["請求書番号"].ToString();
            salesListData.DeliveryNo = int.Parse(row["伝票番号"].ToString());
            salesListData.EstimatedNum = row["見積番号"].ToString();
            salesListData.Customers = row["会社名"].ToString();
            salesListData.BillingName = row["請求先名"].ToString();
            salesListData.BillingNameCode = row["請求先no"].ToString();
            salesListData.SendStatus = int.Parse(row["送付状態"].ToString());
            int fraction = 0; bool blFraction = int.TryParse(row["端数処理"].ToString(), out fraction);
            if (blFraction)
            {
                salesListData.Fraction = fraction;
            }
            salesListData.SalesName = row["氏名"].ToString();
            salesListData.ModelName = row["品名"].ToString();
            salesListData.MoreContent = row["詳細内容"].ToString();
            int quantity = 0; bool blQuantity = int.TryParse(row["数量"].ToString(), out quantity);
            if (blQuantity)
            {
                salesListData.Quantity = quantity;
            }
            double unitprice = 0; bool blUnitPrice = double.TryParse(row["単価"].ToString(), out unitprice);
            if (blUnitPrice)
            {
                salesListData.UnitPrice = unitprice;
            }

            if (row["単位"] != null && !string.IsNullOrEmpty(row["単位"].ToString()))
            {
                salesListData.Unit = row["単位"].ToString();
            }
            // The tax-included unit price is stored separately from UnitPrice, so both amounts
            // stay available to the group's total methods.
            double unitpriceFourTax = 0; bool blUnitPriceFourTax = double.TryParse(row["税込み単価"].ToString(), out unitpriceFourTax);
            if (blUnitPriceFourTax)
            {
                salesListData.UnitPriceForTax = unitpriceFourTax;
            }
            DateTime salesdate; bool blSalesdate = DateTime.TryParse(row["伝票日付"].ToString(), out salesdate);
            if (blSalesdate)
            {
                // Stored as text with the time part dropped. setGrid_A_Data shows this string as
                // it is, not as a DateTime.
                salesListData.SalesDate = salesdate.Date.ToString("yyyy/MM/dd");
            }
            salesListData.InputState = row["伝票発行状態"].ToString();
            salesListData.CustomersCode = row["得意先コード"].ToString();
            salesListData.ValidFlag = row["有効フラグ"].ToString();
            // PaymentDate keeps its default when the column is empty or not a date.
            DateTime dtPayPlanDay; bool blPayPlanDay = DateTime.TryParse(row["入金予定日"].ToString(), out dtPayPlanDay);
            if (blPayPlanDay)
            {
                salesListData.PaymentDate = dtPayPlanDay;
            }
            // The dollar unit price uses double.Parse, so non-empty text that is not a number
            // throws. An empty value leaves UnitPriceDol unset.
            if (row["ドル単価"] != null && !string.IsNullOrEmpty(row["ドル単価"].ToString()))
            {
                salesListData.UnitPriceDol = double.Parse(row["ドル単価"].ToString());
            }
            salesListData.BillingCode = row["請求先no"].ToString();
            salesListData.Remarks = row["備考"].ToString();

            // RecoveryType keeps its default when the column is empty.
            if (!string.IsNullOrEmpty(row["回収種別"].ToString()))
            {
                salesListData.RecoveryType = row["回収種別"].ToString();
            }
        }

        /// <summary>
        /// 請求額一覧画面検索条件取得
        /// </summary>
        private void set売上一覧画面検索条件()
        {
            // Creates a new criteria object on each call. Any field not set below keeps its
            // default.
            _searchData = new SalesListDataForTerms();
            // 伝票番号
            if (!string.IsNullOrEmpty(this.txb_SlipNum.Text))
            {
                // int.Parse throws on text that is not an integer, so the slip number box must
                // hold digits only.
                _searchData.SlipNum = int.Parse(this.txb_SlipNum.Text);
            }

            // 見積番号
            if (!string.IsNullOrEmpty(this.txb_EstimatedNum.Text))
            {
                _searchData.EstimatedNum = this.txb_EstimatedNum.Text;
            }
            // 得意先コード
            if (!string.IsNullOrEmpty(this.cmb_CustomersData.Text) && !this.cmb_CustomersData.Text.Equals(CommonConstantClass._BlankName))
            {
                // The blank entry of the combo box means no customer filter.
                _searchData.Customer = this.cmb_CustomersData.Text;
            }

            // 伝票日付（開始）
            if (dtp_StartDocumentDate.Value != null)
            {
                // The date picker values are nullable, as the null comparisons here and the
                // .Value.Value in the export show. A cleared picker leaves the matching date
                // unset.
                _searchData.StartDocumentDate = dtp_StartDocumentDate.Value;
            }

            // 伝票日付（終了）
            if (dtp_EndDocumentDate.Value != null)
            {
                _searchData.EndDocumentDate = dtp_EndDocumentDate.Value;
            }

            // 締日（開始）
            if (dtp_StartCutoffDate.Value != null)
            {
                _searchData.StartCutoffDate = dtp_StartCutoffDate.Value;
            }

            // 締日（終了）
            if (dtp_EndCutoffDate.Value != null)
            {
                _searchData.EndCutoffDate = dtp_EndCutoffDate.Value;
            }

            // 回収期限（開始）
            if (dtp_StartDateRecovery.Value != null)
            {
                _searchData.StartDateRecovery = dtp_StartDateRecovery.Value;
            }

            // 回収期限（終了）
            if (dtp_EndDateRecovery.Value != null)
            {
                _searchData.EndDateRecovery = dtp_EndDateRecovery.Value;
            }

            // 指示書番号
            if (!string.IsNullOrEmpty(this.txb_InstructionsNo.Text))
            {
                _searchData.InstructionsNo = this.txb_InstructionsNo.Text;
            }

            // 請求書番号
            if (!string.IsNullOrEmpty(this.tbx_InvoiceNumber.Text))
            {
                // The invoice number is parsed as an integer, so non-numeric text throws here.
                _searchData.InvoiceNumber = int.Parse(this.tbx_InvoiceNumber.Text);
            }

            // 状態
            if (rdb_Confirm.Checked == true)
            {
                // Input state codes: confirmed is 1, interim is 0, all is 2.
                _searchData.InputState = 1;
            }
            else if (rdb_Interim.Checked == true)
            {
                _searchData.InputState = 0;
            }
            else if (rdb_All.Checked == true)
            {
                _searchData.InputState = 2;
            }

            // 請求書発行状態
            if (rdb_Pre.Checked == true)
            {
                // Invoice issue state uses a different numbering: issued is 1, not issued is 2,
                // all is 3.
                _searchData.InvoicingState = 1;
            }
            else if (rdb_Not.Checked == true)
            {
                _searchData.InvoicingState = 2;
            }
            else if (rdb_All2.Checked == true)
            {
                _searchData.InvoicingState = 3;
            }

            // 削除
            if (this.rbd_DeleteInclude.Checked == true)
            {
                // If neither delete option is checked, DeletedIncluding keeps its default.
                _searchData.DeletedIncluding = 1;
            }
            else if (rbd_DeleteNotInclude.Checked == true)
            {
                _searchData.DeletedIncluding = 0;
            }

            // 個人伝票
            if (rdb_PrivateVoucher.Checked == true)
            {
                _searchData.PrivateVoucher = 1;
            }
            else if (rdb_NoPrivateVoucher.Checked == true)
            {
                _searchData.PrivateVoucher = 2;
            }
            else if (rdb_AllPrivateVoucher.Checked == true)
            {
                _searchData.PrivateVoucher = 3;
            }

            // 通貨
            if (rbn_CurrencyEn.Checked == true)
            {
                // Currency codes: yen is 1, dollar is 2, all is 3.
                _searchData.Currency = 1;
            }
            else if (rbn_CurrencyDol.Checked == true)
            {
                _searchData.Currency = 2;
            }
            else if (rbn_CurrencyAll.Checked == true)
            {
                _searchData.Currency = 3;
            }

            // 登録状態
            if (rbt_RegistrationStatus_Real.Checked == true)
            {
                // Registration status is 1 for real, 0 for dummy, and null otherwise. The export
                // maps these three cases to the label in its file name.
                _searchData.RegistrationStatus = 1;
            }
            else if (rbt_RegistrationStatus_Dummy.Checked == true)
            {
                _searchData.RegistrationStatus = 0;
            }
            else
            {
                _searchData.RegistrationStatus = null;
            }

            // 送付状態
            if (rbt_Send.Checked == true)
            {
                // Send status is 1 for sent, 0 for not sent, and null when neither button is
                // checked.
                _searchData.SendStatus = 1;
            }
            else if (rbt_NoSend.Checked == true)
            {
                _searchData.SendStatus = 0;
            }
            else
            {
                _searchData.SendStatus = null;
            }
        }
        #endregion

        #region---□請求一覧取得
        /// <summary>
        /// Rebuilds grid_A with one row per group, in the dictionary's enumeration order. Each row
        /// mixes the group's header values with the values of its first detail item.
        /// </summary>
        private void setGrid_A_Data()
        {
            this.grid_A.Rows.Clear();
            int cur = 0;
            string cellNameAmount = string.Empty;
            // The yen view formats amounts as currency with no decimals ("c0"). Every other
            // currency choice uses two decimals ("c2"). The currency symbol comes from the
            // per-cell format provider set below.
            if (this.rbn_CurrencyEn.Checked == true)
            {
                cellNameAmount = "c0";
            }
            else
            {
                cellNameAmount = "c2";
            }
            this.grid_A.Columns[clm_A_Amount.Name].DefaultCellStyle.Format = cellNameAmount;
            foreach (string key in _SalesListDatas.Keys)
            {
                SalesListDatas outKeyDatas = _SalesListDatas[key];
                SalesListData el = outKeyDatas.data[0];
                this.grid_A.Rows.Add();
                // cur counts the rows added since the grid was cleared, so it always points at the
                // row just added.
                DataGridViewRow row = grid_A.Rows[cur];
                row.Cells[clm_A_TaxationMethod.Name].Value = outKeyDatas.TaxationMethod;
                row.Cells[clm_A_SlipNum.Name].Value = outKeyDatas.SlipNum;
                row.Cells[clm_A_ClaimNo.Name].Value = el.ClaimNo;
                row.Cells[clm_A_DeliveryNo.Name].Value = el.DeliveryNo;
                row.Cells[clm_A_EstimateNum.Name].Value = el.EstimatedNum;
                row.Cells[clm_A_CustomerName.Name].Value = el.Customers;
                row.Cells[clm_A_Billing_Name.Name].Value = el.BillingName;
                row.Cells[clm_A_ProductName.Name].Value = el.ModelName;
                row.Cells[clm_A_Sales.Name].Value = el.SalesName;
                row.Cells[clm_A_TaxCategory.Name].Value = outKeyDatas.TaxCategory;
                // A CurrencyFlag of 0 uses EnCultureInfo; any other value uses DolCultureInfo.
                // This lets yen and dollar rows sit in one grid with their own symbols.
                if (outKeyDatas.CurrencyFlag == 0)
                {
                    row.Cells[clm_A_Amount.Name].Style.FormatProvider = CommonConstantClass.EnCultureInfo;
                }
                else
                {
                    row.Cells[clm_A_Amount.Name].Style.FormatProvider = CommonConstantClass.DolCultureInfo;
                }
                row.Cells[clm_A_Amount.Name].Value = outKeyDatas.TotalAmountForNewSlipNum;
                row.Cells[clm_A_DocumentDate.Name].Value = el.SalesDate;
                // Only the string "1" shows 済; any other input state shows 未.
                if (el.InputState.Equals("1"))
                {
                    row.Cells[clm_A_Billing.Name].Value = "済";
                }
                else
                {
                    row.Cells[clm_A_Billing.Name].Value = "未";
                }
                row.Cells[clm_A_RecoveryType.Name].Value = el.RecoveryType;
                row.Cells[clm_A_BillingDate.Name].Value = outKeyDatas.BillingDate;
                row.Cells[clm_A_PaymentDate.Name].Value = el.PaymentDate;
                row.Cells[clm_ValidFlag.Name].Value = el.ValidFlag;
                row.Cells[clm_CurrencyFlag.Name].Value = outKeyDatas.CurrencyFlag;
                row.Cells[clm_ExchangeRate.Name].Value = outKeyDatas.ExchangeRate;
                row.Cells[clm_UnitPriceDol.Name].Value = el.UnitPriceDol;
                row.Cells[clm_A_UnitTax.Name].Value = outKeyDatas.TotalAmountTaxForNewSlipNum;
                row.Cells[clm_A_Billing_Code.Name].Value = el.BillingCode;
                row.Cells[clm_SendStatus.Name].Value = el.SendStatus;
                cur++;
            }
        }
        #endregion


        #region---□請求額画面で発生するイベント
        /// <summary>
        /// Shows grid_A, hides grid_B and recalculates the total for the A view.
        /// </summary>
        private void rbn_ChangeA_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                this.grid_A.Visible = true;
                this.grid_B.Visible = false;
                setTotalAmountA();
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, Application.ProductName,
               MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// The mirror of the A handler: shows grid_B, hides grid_A and recalculates the total for
        /// the B view.
        /// </summary>
        private void rbn_ChangeB_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                this.grid_A.Visible = false;
                this.grid_B.Visible = true;
                setTotalAmountB();
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, Application.ProductName,
               MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }
        #endregion

        #region---□請求履歴Gridで発生するイベント
        /// <summary>
        /// Only clicks in the check column do anything. They copy the checkbox state onto the group
        /// behind the clicked row as isCheck.
        /// </summary>
        private void grid_A_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            try
            {
                var senderGrid = (DataGridView)sender;
                DataGridViewColumn column = senderGrid.Columns[e.ColumnIndex];
                if (column.Name.Equals(this.clm_A_Check.Name))
                {
                    // The lookup key must match the form used when the dictionary was filled. With
                    // deleted rows included it is the invoice-and-slip format of
                    // expansionSearchData. Otherwise it is the bare slip number of
                    // expansionSearchDataForNoDeleteOnly. A mismatch throws KeyNotFoundException
                    // from the indexer.
                    string outKeyValue = this.grid_A.Rows[e.RowIndex].Cells[this.clm_A_ClaimNo.Name].Value.ToString();
                    int slipNum = (int)this.grid_A.Rows[e.RowIndex].Cells[this.clm_A_SlipNum.Name].Value;
                    string key = string.Empty;
                    if (this.rbd_DeleteInclude.Checked)
                    {
                        key = string.Format(SalesListDatasKeyFormat, outKeyValue, slipNum);
                    }
                    else
                    {
                        key = slipNum.ToString();
                    }
                    SalesListDatas outKeyDatas = this._SalesListDatas[key];
                    Console.WriteLine(string.Format("{0} きたよ", slipNum));
                    // EditedFormattedValue holds the checkbox state still being edited, so it
                    // reflects this click before the value is committed to the cell.
                    if (this.grid_A[e.ColumnIndex, e.RowIndex].EditedFormattedValue.Equals(true))
                    {
                        outKeyDatas.isCheck = true;
                    }
                    else
                    {
                        outKeyDatas.isCheck = false;
                    }
                }
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, Application.ProductName,
               MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        private void grid_A_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
        }
        #endregion

        #region---□弥生エクスポート機能
        /// <summary>
        /// Checks the currency and end date, asks for a starting slip number and a save path, then
        /// merges the groups into journal entries and writes them. Cancelling either dialog, or
        /// entering an empty slip number, ends the export without writing anything.
        /// </summary>
        private void btn_YayoiExport_Click(object sender, EventArgs e)
        {
            try
            {
                string errorMsg;
                // The amount choice below depends on exactly one of the yen or dollar buttons
                // being checked, so "all currencies" is rejected.
                if (rbn_CurrencyAll.Checked)
                {
                    errorMsg = "通貨が「全て」では処理を行えません。" + Environment.NewLine + "「円」か「ドル」のどちらかを指定してください。";
                    ShowErrorDialog(errorMsg);
                    return;
                }
                if (dtp_EndDocumentDate.Value == null)
                {
                    ShowErrorDialog("終了納品書発行日付を設定してください");
                    return;
                }
                InputSlipForm inputSlipForm = new InputSlipForm();
                DialogResult diaCheckRes = inputSlipForm.ShowDialog();
                if (diaCheckRes != DialogResult.OK)
                {
                    return;
                }

                // The starting slip number is later passed to int.Parse, so text that is not an
                // integer fails during the merge loop, after the save dialog.
                string slip = inputSlipForm.getStartSlipCode();
                if (string.IsNullOrEmpty(slip))
                {
                    return;
                }

                string stateSelect = string.Empty;
                string initFileName = string.Empty;
                // The file name label follows the registration status of the last criteria read:
                // null gives 全て, 1 gives 原価, and 0 gives お客様.
                if (_searchData.RegistrationStatus == null)
                {
                    stateSelect = "全て";
                }
                else if (_searchData.RegistrationStatus == 1)
                {
                    stateSelect = "原価";
                }
                else if (_searchData.RegistrationStatus == 0)
                {
                    stateSelect = "お客様";
                }
                // The default file name contains today's date as yyyyMMdd followed by the label,
                // and always ends in .txt.
                initFileName = string.Format("弥生Exportファイル({0})_{1}.txt", DateTime.Now.ToString("yyyyMMdd"), stateSelect);

                string saveFileName = string.Empty;
                DialogResult dia = CommonFileDialog.showSaveFileDialog(ref saveFileName,
                    initFileName,
                        "Txtファイル(*.txt)|*.txt;");
                if (dia != DialogResult.OK)
                {
                    return;
                }
                List<YAYOIKAIKEIExportData> exportDatas = new List<YAYOIKAIKEIExportData>();
                int countSlip = 0;
                // 画面から取得した情報を取得
                foreach (string key in _SalesListDatas.Keys)
                {
                    SalesListDatas datas = _SalesListDatas[key];
                    YAYOIKAIKEIExportData outKeyData = null;
                    // Every iteration builds the same culture with a Japanese calendar, so the
                    // date computed below is the same for every entry.
                    CultureInfo jaJPCultureInfo = new CultureInfo("ja-JP", true);
                    jaJPCultureInfo.DateTimeFormat.Calendar = new JapaneseCalendar();
                    // The .Value.Value is safe because of the null check above. The date then
                    // moves to the last day of its month; for example, a day 12 in a 30-day month
                    // becomes day 30.
                    DateTime dateTimeDocument = dtp_EndDocumentDate.Value.Value;
                    int lastDay = DateTime.DaysInMonth(dateTimeDocument.Year, dateTimeDocument.Month);
                    dateTimeDocument = new DateTime(dateTimeDocument.Year, dateTimeDocument.Month, lastDay);
                    // With JapaneseCalendar, yy gives the era year, and the letter of that date's
                    // era is then added in front of it.
                    string torihikiDate = dateTimeDocument.ToString("yy/MM/dd", jaJPCultureInfo);
                    int era = jaJPCultureInfo.DateTimeFormat.Calendar.GetEra(dateTimeDocument);
                    // GetEra returns an era number counted from 1, and it selects the character at
                    // position era - 1. The result has the form "<letter>.yy/MM/dd".
                    torihikiDate = string.Format("{0}.{1}", "MTSHR".Substring(era - 1, 1), torihikiDate);
                    string kanjoName = datas.data[0].BillingName;
                    kanjoName = CommonConstantClass.changeAbbreviation(kanjoName);
                    string taxName = string.Empty;
                    Int64 amount = 0;
                    // TaxationMethod 3 is non-taxable: the amount is the pre-tax total in the
                    // selected currency. Every other method uses the tax-included total. The cast
                    // to int drops any fraction, so 1234.9 becomes 1234.
                    if (datas.TaxationMethod == 3)
                    {
                        taxName = "非課税売上";
                        if (rbn_CurrencyEn.Checked)
                        {
                            amount = (int)datas.getTotalUnitPrice();
                        }
                        else if (rbn_CurrencyDol.Checked)
                        {
                            amount = (int)datas.getTotalUnitPriceDol();
                        }
                    }
                    else
                    {
                        taxName = "課税売上込";
                        amount = (int)datas.getTotalUnitPriceForTax();
                    }

                    // Groups merge into one entry when both the abbreviated billing name and the
                    // tax name match. For example, two taxable groups for the same billing name
                    // become a single entry with their amounts added together.
                    foreach (YAYOIKAIKEIExportData yy in exportDatas)
                    {
                        if (yy.借方補助科目.Equals(kanjoName) && yy.貸方税区分.Equals(taxName) )
                        {
                            outKeyData = yy;
                            break;
                        }
                    }
                    if (outKeyData == null)
                    {
                        outKeyData = new YAYOIKAIKEIExportData();
                        outKeyData.取引日時 = torihikiDate;
                        outKeyData.借方補助科目 = kanjoName;
                        // New entries get consecutive slip numbers starting from the entered
                        // value. With "100", they are numbered 100, 101, and so on. countSlip
                        // grows only when an entry is created, not when a group merges into one.
                        outKeyData.伝票No = int.Parse(slip) + countSlip;
                        outKeyData.識別フラグ = "2000";
                        outKeyData.借方勘定科目 = "売掛金";
                        outKeyData.借方部門 = string.Empty;
                        outKeyData.借方税区分 = "対象外";
                        outKeyData.貸方勘定科目 = "売上高";
                        outKeyData.貸方税区分 = taxName;
                        outKeyData.番号 = string.Empty;
                        outKeyData.期日 = string.Empty;
                        outKeyData.タイプ = 0;
                        outKeyData.生成元 = string.Empty;
                        outKeyData.仕訳メモ = string.Empty;
                        outKeyData.付箋1 = 0;
                        outKeyData.付箋2 = 0;
                        // 適用 takes the month of the first group's delivery date. Groups merged in
                        // later do not change it.
                        outKeyData.適用 = datas.DeliveryDate.Value.ToString("MM月");
                        outKeyData.調整 = "no";
                        exportDatas.Add(outKeyData);
                        countSlip++;
                    }
                    // The credit amount is reset to the debit amount after each addition, so every
                    // entry stays balanced.
                    outKeyData.借方金額 += amount;
                    outKeyData.貸方金額 = outKeyData.借方金額;
                }
                // The file is written only after all groups are merged. A failure in the loop
                // leaves no file behind.
                createYAYOIKAIKEIFile(saveFileName, exportDatas);
                MessageBox.Show("弥生会計エクスポートファイルの作成に成功しました", Application.ProductName);
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, Application.ProductName,
               MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// Writes one comma-separated line per entry in Shift_JIS, replacing any existing file.
        /// Text fields are wrapped in double quotes and numeric amounts are not. Every line ends
        /// with a comma before the newline.
        /// </summary>
        private void createYAYOIKAIKEIFile(string saveFileName, List<YAYOIKAIKEIExportData> datas)
        {
            StreamWriter sw = null;
            try
            {
                sw = new StreamWriter(saveFileName,
                false, Encoding.GetEncoding("shift_jis"));

                string stringWriteLine;
                foreach (YAYOIKAIKEIExportData data in datas)
                {
                    stringWriteLine = string.Empty;
                    stringWriteLine += string.Format("\"{0}\",", data.識別フラグ);
                    stringWriteLine += string.Format("{0},", data.伝票No);
                    stringWriteLine += string.Format("\"{0}\",", data.決算);
                    stringWriteLine += string.Format("\"{0}\",", data.取引日時);
                    stringWriteLine += string.Format("\"{0}\",", data.借方勘定科目);
                    stringWriteLine += string.Format("\"{0}\",", data.借方補助科目);
                    stringWriteLine += string.Format("\"{0}\",", data.借方部門);
                    stringWriteLine += string.Format("\"{0}\",", data.借方税区分);
                    stringWriteLine += string.Format("{0},", data.借方金額);
                    stringWriteLine += string.Format("{0},", data.借方税金額);
                    stringWriteLine += string.Format("\"{0}\",", data.貸方勘定科目);
                    stringWriteLine += string.Format("\"{0}\",", data.貸方補助科目);
                    stringWriteLine += string.Format("\"{0}\",", data.貸方部門);
                    stringWriteLine += string.Format("\"{0}\",", data.貸方税区分);
                    stringWriteLine += string.Format("{0},", data.貸方金額);
                    stringWriteLine += string.Format("{0},", data.貸方税金額);
                    stringWriteLine += string.Format("\"{0}\",", data.適用);
                    stringWriteLine += string.Format("\"{0}\",", data.番号);
                    stringWriteLine += string.Format("\"{0}\",", data.期日);
                    stringWriteLine += string.Format("{0},", data.タイプ);
                    stringWriteLine += string.Format("\"{0}\",", data.生成元);
                    stringWriteLine += string.Format("\"{0}\",", data.仕訳メモ);
                    // 付箋1 and 付箋2 are numbers but are still written inside quotes, unlike the
                    // amount fields.
                    stringWriteLine += string.Format("\"{0}\",", data.付箋1);
                    stringWriteLine += string.Format("\"{0}\",", data.付箋2);
                    stringWriteLine += string.Format("\"{0}\",", data.調整);
                    stringWriteLine += Environment.NewLine;
                    sw.Write(stringWriteLine);
                }
            }
            catch (Exception exp)
            {
                // The exception goes up to btn_YayoiExport_Click, which shows its message; the
                // finally block closes the writer first.
                throw exp;
            }
            finally
            {
                // The writer is closed whether or not writing failed, which releases the file
                // handle.
                if (sw != null)
                {
                    sw.Close();
                }
            }
        }
        #endregion

        #region---□入金情報インポート
        private void btn_PaymentImport_Click(object sender, EventArgs e)
        {
        }

        #endregion
        #region---□編集

        #region クリア

        /// <summary>
        /// 検索条件を初期表示する。
        /// </summary>
        private void ClearSerchData()
        {
            // Puts every search control back to its initial state. The defaults here are
            // confirmed, not issued, deleted excluded, yen, all private vouchers, and sent.
            txb_SlipNum.Text = string.Empty;

            // 見積番号
            txb_EstimatedNum.Text = string.Empty;

            // 得意先コード
            cmb_CustomersData.SelectedIndex = 0;

            // 伝票日付（開始）
            dtp_StartDocumentDate.Value = null;
            // 伝票日付（終了）
            dtp_EndDocumentDate.Value = null;

            // 締日（開始）
            dtp_StartCutoffDate.Value = null;

            // 締日（終了）
            dtp_EndCutoffDate.Value = null;

            // 回収方法
            cmb_SearchPattern.SelectedIndex = 0;

            // 回収予定（開始）
            dtp_StartDateRecovery.Value = null;

            // 回収予定（終了）
            dtp_EndDateRecovery.Value = null;

            // 指示書番号
            txb_InstructionsNo.Text = string.Empty;

            // 請求書番号
            tbx_InvoiceNumber.Text = string.Empty;

            // 状態
            rdb_Confirm.Checked = true;

            // 請求書発行状態
            rdb_Not.Checked = true;

            // 削除
            rbd_DeleteNotInclude.Checked = true;

            // 通貨
            rbn_CurrencyEn.Checked = true;

            // 合計金額
            tbx_TotalAmount.Text = string.Empty;

            // 個人伝票
            rdb_AllPrivateVoucher.Checked = true;

            // 送付状態
            rbt_Send.Checked = true;

            // 登録パターン
            if (CommonClassLib.Globals.InitParam.Mode.AppMode.Equals(CommonConstantClass.APP_MODE_CM))
            {	// 開発モードの場合
                // ダミーを初期選択とする
                rbt_RegistrationStatus_Dummy.Checked = true;
            }
            else
            {	// 登録モードの場合
                // 本番を初期選択とする
                rbt_RegistrationStatus_Real.Checked = true;
            }

            // Only the grid rows are cleared. _SalesListDatas keeps the result of the last search.
            grid_A.Rows.Clear();
        }

        /// <summary>
        /// クリアボタン
        /// </summary>
        private void btn_Clear_Click(object sender, EventArgs e)
        {
            try
            {
                ClearSerchData();
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, Application.ProductName,
               MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }
        #endregion

        #region プルダウン

        /// <summary>
        /// 検索パターン選択時　（選択が変わった場合にイベント発生）
        /// </summary>
        private void cmb_SearchPattern_SelectionChangeCommitted(object sender, EventArgs e)
        {
            // The blank item means no pattern, so nothing changes. Any other item's Id is parsed
            // as an integer and used to look up a stored pattern, which is then applied to the
            // screen.
            try
            {
                // コンボボックスのアイテムを取得
                CustomComboBoxItemType item = cmb_SearchPattern.SelectedItem;

                // 未選択項目以外が選択された場合
                if (!item.Id.Equals(CommonConstantClass._BlankCode))
                {
                    // [フィールド]検索パターン情報リストから、選択されたパターンのデータを取得
                    SalesListTableSearchPattern pattern = _SalesListTableSearchPatterns[int.Parse(item.Id)];

                    // 取得したデータを、画面にセット
                    setSearchPatternData(pattern);
                }
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }
        #endregion // プルダウン
        #endregion
    }
}
