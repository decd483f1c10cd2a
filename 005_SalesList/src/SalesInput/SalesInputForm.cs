/*
 * Loads, shows and edits one sales slip in a Windows Forms dialog. For an existing slip,
 * ShowDialog(int) reads the slip header, the quote rows linked through its instruction numbers,
 * and its detail lines from the database. It stores them in _searchData, _instructionsNumberData
 * and _SalesListDatas before the form opens. SalesInputForm_Load then fills the combo boxes and
 * grid column lists from master tables, resolves each line's sales item, writes the lines into the
 * grid and copies the header values into the controls. The masters must be loaded before
 * setTermsDataForUIControl selects entries in them. Grid rows can be copied and pasted by keyboard
 * or context menu, and both routes share one copy buffer.
 */
using CommonClassLib;
using CommonClassLib.Db;
using CommonClassLib.Types.Db;
using CommonControlsLib;
using CommonControlsLib.Controls;
using CommonProcessLib;
using CommonProcessLib.Process;
using CommonProcessLib.Types;
using MasutaMentenansu.MasterCustomerReg;
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace SalesInput
{
    /// <summary>
    /// 売上入力
    /// </summary>
    public partial class SalesInputForm : Form
    {
        private string oldSlipNum = string.Empty;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public SalesInputForm()
        {
            // The form starts in insert mode with empty line lists. ShowDialog(int) switches it to
            // update mode and replaces the sales line list with the loaded lines.
            _type = SalesInputFormType.SalesInputFormType_Insert;
            _SalesListDatas = new List<SalesInputData>();
            _ProvisionalIDList = new List<int>();
            _DeleteSalesListDatas = new List<SalesInputData>();
            _isClose = false;
            _isRate = false;

            InitializeComponent();
        }

        /// <summary>
        /// 伝票番号を取得
        /// </summary>
        /// <param name="SlipNum"></param>
        /// <returns></returns>
        public DialogResult ShowDialog(int SlipNum)
        {
            // The slip number is stored and shown before anything is read from the database, so
            // the box shows it even when loading fails.
            _SlipNum = SlipNum;
            tbx_SlipNum.Text = _SlipNum.ToString();

            _type = SalesInputFormType.SalesInputFormType_UpData;

            // 更新時の初期値
            DBAccess sdb = null;
            try
            {
                // _instructionsNumberData gets its own copy of the loaded header values and a
                // DeepCopy of each line, separate from the objects in _SalesListDatas.
                _instructionsNumberData = new InstructionsNumberData();
                sdb = new DBAccess(Globals.InitParam);
                sdb.Connect();
                //　売上管理テーブルから取得
                DataRowCollection rows = sdb.Select売上管理テーブルFor伝票番号(SlipNum);
                // Only the first matching row is used. If the slip is not found, rows[0] throws,
                // the catch shows the message, and the dialog still opens afterwards.
                DataRow row = rows[0];

                _searchData = new SalesInputDataForTerms();
                // 伝票番号
                _searchData.SlipNum = row[売上管理テーブルDataSetType.伝票番号.ToString()].ToString();

                // 指示書番号
                _searchData.InstructionsNum = row[売上管理テーブルDataSetType.指示書番号.ToString()].ToString();

                List<System.Data.DataRow> ddRows = new List<System.Data.DataRow>();

                //　指示書番号で見積番号があるかを取得
                string[] val = _searchData.InstructionsNum.Split(',');
                // The instruction number field is a comma-separated list, so "101,102" becomes
                // {"101","102"}, and quote rows for every listed number are fetched together.
                ddRows = get見積データ関係For指示書番号(sdb, val);

                // 見積データが取得できれば
                if (ddRows.Count != 0)
                {
                    // The memo and quote number texts are built up across all fetched quote rows
                    // before they are stored on _searchData.
                    string memo = string.Empty;
                    string quoteNumbers = string.Empty;
                    // 備考を表示
                    foreach (System.Data.DataRow drs in ddRows)
                    {
                        // 売上連絡用メモ
                        if (memo.IndexOf(drs[Periphery.見積データテーブル.売上連絡用メモ.ToString()].ToString()) == -1)
                        {
                            memo += drs[Periphery.見積データテーブル.売上連絡用メモ.ToString()].ToString();
                            memo += Environment.NewLine;
                        }
                        // 見積番号
                        quoteNumbers = setDataRowData(drs, Periphery.見積データテーブル.見積番号.ToString(), quoteNumbers);

                        // NOへ変更
                        quoteNumbers = setDataRowData(drs, Periphery.見積データテーブル.見積書1no.ToString(), quoteNumbers);
                        quoteNumbers = setDataRowData(drs, Periphery.見積データテーブル.見積書2no.ToString(), quoteNumbers);
                        quoteNumbers = setDataRowData(drs, Periphery.見積データテーブル.見積書3no.ToString(), quoteNumbers);
                        quoteNumbers = setDataRowData(drs, Periphery.見積データテーブル.見積書4no.ToString(), quoteNumbers);
                    }

                    // ProcessMemo and CostQuoteNo are set only when quote rows were found;
                    // otherwise they keep whatever value they already had.
                    _searchData.ProcessMemo = memo;
                    _searchData.CostQuoteNo = quoteNumbers;
                }

                // 顧客ＩＤ
                _searchData.Customer = row[売上管理テーブルDataSetType.顧客ID.ToString()].ToString();

                // 営業ＩＤ
                _searchData.SalesRepresentative = row[売上管理テーブルDataSetType.営業担当者.ToString()].ToString();

                // 伝票日付
                DateTime dateTime;
                // Dates are parsed from the cell text. A DBNull cell gives an empty string, so
                // TryParse fails and the property is left unchanged instead of being set to a
                // default date.
                bool flag = DateTime.TryParse(row[売上管理テーブルDataSetType.伝票日付.ToString()].ToString(), out dateTime);
                if (flag)
                {
                    _searchData.DocumentDate = dateTime;
                }

                // 請求日
                flag = DateTime.TryParse(row[売上管理テーブルDataSetType.請求日.ToString()].ToString(), out dateTime);
                if (flag)
                {
                    _searchData.BillingDate = dateTime;
                }

                // 入金予定日
                flag = DateTime.TryParse(row[売上管理テーブルDataSetType.入金予定日.ToString()].ToString(), out dateTime);
                if (flag)
                {
                    _searchData.DatePayment = dateTime;
                }

                // 税区分
                _searchData.TaxCategory = row[売上管理テーブルDataSetType.税区分.ToString()].ToString();

                // 伝票発行状態
                int number = 0;
                // Integer status fields follow the same pattern: a cell that does not parse leaves
                // the target property as it was.
                flag = int.TryParse(row[売上管理テーブルDataSetType.伝票発行状態.ToString()].ToString(), out number);
                if (flag)
                {
                    _searchData.Billing = number;
                }
                // 入金状態
                number = 0;
                flag = int.TryParse(row[売上管理テーブルDataSetType.入金状態.ToString()].ToString(), out number);
                if (flag)
                {
                    _searchData.Deposit = number;
                }
                // 請求先番号
                number = 0;
                flag = int.TryParse(row[売上管理テーブルDataSetType.請求先no.ToString()].ToString(), out number);
                if (flag)
                {
                    _searchData.BillingNo = number;
                }

                // メモ
                _searchData.Memo = row[売上管理テーブルDataSetType.メモ.ToString()].ToString();

                // 見積番号
                _searchData.EstimatedNum = row[売上管理テーブルDataSetType.見積番号.ToString()].ToString();

                // 課税方法
                number = 0;
                flag = int.TryParse(row[売上管理テーブルDataSetType.課税方法.ToString()].ToString(), out number);
                if (flag)
                {
                    _searchData.TaxationMethod = number;
                }
                // 合計から値引
                number = 0;
                flag = int.TryParse(row[売上管理テーブルDataSetType.合計から値引.ToString()].ToString(), out number);
                if (flag)
                {
                    _searchData.Discount = number;
                }

                // 通貨フラグ
                number = 0;
                flag = int.TryParse(row[売上管理テーブルDataSetType.通貨フラグ.ToString()].ToString(), out number);
                if (flag)
                {
                    _searchData.CurrencyFlag = number;
                }

                // 登録状態
                number = 0;
                flag = int.TryParse(row[売上管理テーブルDataSetType.登録状態.ToString()].ToString(), out number);
                if (flag)
                {
                    _searchData.RegistrationStatus = number;
                }

                // 送付状態
                number = 0;
                flag = int.TryParse(row[売上管理テーブルDataSetType.送付状態.ToString()].ToString(), out number);
                if (flag)
                {
                    _searchData.sendStatus = number;
                }

                // 為替レート
                if (row[売上管理テーブルDataSetType.為替レート.ToString()] != null && !string.IsNullOrEmpty(row[売上管理テーブルDataSetType.為替レート.ToString()].ToString()))
                {
                    // A non-empty rate is parsed. If the text is not a number, TryParse leaves 0
                    // and the rate becomes 0. An empty cell gives null, so the rate box is cleared
                    // later in setTermsDataForUIControl.
                    double exchangeRate = 0;
                    double.TryParse(row[売上管理テーブルDataSetType.為替レート.ToString()].ToString(), out exchangeRate);
                    _searchData.ExchangeRate = exchangeRate;
                }
                else
                {
                    _searchData.ExchangeRate = null;
                }

                // The header values are copied into _instructionsNumberData, with billing number,
                // taxation method and discount turned into strings.
                _instructionsNumberData.DocumentDate = _searchData.DocumentDate;
                _instructionsNumberData.DatePayment = _searchData.DatePayment;
                _instructionsNumberData.BillingID = _searchData.BillingNo.Value.ToString();
                _instructionsNumberData.BillingDate = _searchData.BillingDate;
                _instructionsNumberData.CustomerID = _searchData.Customer;
                _instructionsNumberData.TaxationMethod = _searchData.TaxationMethod.ToString();
                _instructionsNumberData.TaxCategory = _searchData.TaxCategory;
                _instructionsNumberData.SalesRepresentative = _searchData.SalesRepresentative;
                _instructionsNumberData.Discount = _searchData.Discount.ToString();
                _instructionsNumberData.Memo = _searchData.Memo;
                _instructionsNumberData.InstructionsNumber = _searchData.InstructionsNum;
                _instructionsNumberData.Billing = _searchData.Billing;
                _instructionsNumberData.RegistrationStatus = _searchData.RegistrationStatus;
                _instructionsNumberData.sendStatus = _searchData.sendStatus;
                rows = sdb.Select売上マスターFor伝票番号(SlipNum);

                //　売上明細テーブルから取得
                DataRowCollection rowss = sdb.Select売上明細テーブルFor伝票番号(SlipNum);
                // The list is recreated here, so lines from any earlier load do not remain.
                _SalesListDatas = new List<SalesInputData>();
                foreach (DataRow drow in rowss)
                {
                    SalesInputData ss = new SalesInputData();
                    // 伝票番号から売上明細データを作成し参照することで
                    ss = setSalesInputData(drow);

                    // 売上詳細からデータを取得
                    if (ss.SalesDetailsID != null)
                    {
                        // When a line has a sales detail ID, the first matching row of the sales
                        // detail master supplies the process name, detail number, detail name and
                        // sales ID. With no matching row these stay unset and are filled later in
                        // Load from the sales item master.
                        DataRowCollection detailRows = sdb.Selec売上詳細マスターFor売上詳細id(ss.SalesDetailsID.Value);
                        if (detailRows.Count > 0)
                        {
                            DataRow detailRow = detailRows[0];
                            ss.ProcessName = detailRow[売上詳細マスタDataSetType.工程.ToString()].ToString();
                            int no = 0;
                            flag = int.TryParse(detailRow[売上詳細マスタDataSetType.工程詳細no.ToString()].ToString(), out no);
                            if (flag)
                            {
                                ss.ProcessDetailsNo = no;
                            }
                            ss.ProcessMoreName = detailRow[売上詳細マスタDataSetType.工程詳細.ToString()].ToString();
                            no = 0;
                            flag = int.TryParse(detailRow[売上詳細マスタDataSetType.売上id.ToString()].ToString(), out no);
                            if (flag)
                            {
                                ss.EarningsID = no;
                            }
                        }
                    }

                    _SalesListDatas.Add(ss);
                    // Each line goes into both lists; the copy in _instructionsNumberData is a
                    // DeepCopy of the grid-bound line.
                    _instructionsNumberData.salesListDatas.Add(ss.DeepCopy());
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    ex.Message,
                    Application.ProductName,
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
            finally
            {
                // The connection is closed whether or not loading succeeded.
                sdb.Disconnect();
            }

            // The Load event runs when the dialog is shown, so SalesInputForm_Load sees the data
            // loaded above.
            return base.ShowDialog();
        }

        /// <summary>
        /// 売上明細データ(同じデータを登録)
        /// </summary>
        /// <param name="row"></param>
        /// <returns></returns>
        private SalesInputData setSalesInputData(DataRow row)
        {
            // Maps one sales line row to a SalesInputData. A numeric cell that does not parse
            // leaves the matching property at its default.
            SalesInputData data = new SalesInputData();

            // 伝票番号
            int number = 0;
            bool flag = int.TryParse(row[売上明細テーブルDataSetType.伝票番号.ToString()].ToString(), out number);
            if (flag)
            {
                data.SlipNum = number;
            }
            //　詳細番号
            number = 0;
            flag = int.TryParse(row[売上明細テーブルDataSetType.詳細番号.ToString()].ToString(), out number);
            if (flag)
            {
                data.MoreNum = number;
            }
            // 品名
            data.ModelName = row[売上明細テーブルDataSetType.品名.ToString()].ToString();

            // 指示書番号
            data.InstructionsNo = row[売上明細テーブルDataSetType.指示書no.ToString()].ToString();

            //　詳細内容
            int moreNum = 0;
            // The detail content column holds either a sales item ID or free text. "12" gives
            // MoreContent "12" and RevenueItemId 12, while "abc" gives MoreContent "abc" and
            // leaves RevenueItemId unset.
            flag = int.TryParse(row[売上明細テーブルDataSetType.詳細内容.ToString()].ToString(), out moreNum);
            if (flag)
            {
                data.MoreContent = moreNum.ToString();
                data.RevenueItemId = moreNum;
            }
            else
            {
                data.MoreContent = row[売上明細テーブルDataSetType.詳細内容.ToString()].ToString();
            }

            // 数量
            number = 0;
            flag = int.TryParse(row[売上明細テーブルDataSetType.数量.ToString()].ToString(), out number);
            if (flag)
            {
                data.Quantity = number;
            }

            // 単位
            number = 0;
            flag = int.TryParse(row[売上明細テーブルDataSetType.単位.ToString()].ToString(), out number);
            if (flag)
            {
                data.Unit = number;
            }

            // 単価
            double dNumber = 0;
            flag = double.TryParse(row[売上明細テーブルDataSetType.単価.ToString()].ToString(), out dNumber);
            if (flag)
            {
                data.UnitPrice = dNumber;
            }

            // 備考
            data.Remarks = row[売上明細テーブルDataSetType.備考.ToString()].ToString();

            // 売上詳細id
            number = 0;
            flag = int.TryParse(row[売上明細テーブルDataSetType.売上詳細id.ToString()].ToString(), out number);
            if (flag)
            {
                data.SalesDetailsID = number;
            }

            // 税込み単価
            flag = double.TryParse(row[売上明細テーブルDataSetType.税込み単価.ToString()].ToString(), out dNumber);
            if (flag)
            {
                data.UnitPriceTax = dNumber;
            }

            if (row[売上明細テーブルDataSetType.ドル単価.ToString()] != null && !string.IsNullOrEmpty(row[売上明細テーブルDataSetType.ドル単価.ToString()].ToString()))
            {
                // The dollar unit price uses double.Parse, so non-empty non-numeric text throws
                // here. That exception ends the whole load in ShowDialog's catch.
                data.UnitPriceDol = double.Parse(row[売上明細テーブルDataSetType.ドル単価.ToString()].ToString());
            }

            return data;
        }

        /// <summary>
        /// 売上入力フォームロード
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void SalesInputForm_Load(object sender, EventArgs e)
        {
            try
            {
                // ユーザー設定テーブルの設定
                CommonConstantClass.setPrettyDataGridView(grid);

                // タイトル更新
                this.Text = string.Format("{0} [Rev {1}]", this.Text, Globals.InitParam.VERSION);

                // In CM mode the icon and back colour change, and further down the registration
                // status defaults to dummy instead of real.
                if (Globals.InitParam.Mode.AppMode.Equals(CommonConstantClass.APP_MODE_CM))
                {
                    // フォームアイコンの変更
                    this.Icon = PayMaster.Properties.Resources.iconM;

                    // フォーム色の変更
                    this.BackColor = CommonConstantClass.CM_FORM_COLOR;
                }

                // コンテキストメニューイベント登録
                cms_gridMenu.Opened += cms_gridMenu_Opened;

                // コンテキストメニュー
                cms_gridMenu.Items[0].Click += cms_gridMenu_CopyClick;
                cms_gridMenu.Items[1].Click += cms_gridMenu_PasteClick;
                setGridmenu();

                // The combo boxes and the grid's item list must be filled before the loop below
                // and before setTermsDataForUIControl, which look up and select entries in them.
                // SetGridMember also fills _DetailDatas.
                SetCustomerNameComboBox();
                SetGridMember();

                // 詳細の設定
                foreach (SalesInputData rows in _SalesListDatas)
                {
                    // Each loaded line with content is matched to a sales item master row; content
                    // that is not a number is looked up as OtherCode. DataRowCollection.Find
                    // returns null for a missing key, and reading that row then throws. The catch
                    // reports it, and the rest of Load is skipped.
                    int code = 0;
                    if (!string.IsNullOrEmpty(rows.MoreContent))
                    {
                        bool flag = int.TryParse(rows.MoreContent, out code);
                        if (!flag)
                        {
                            code = OtherCode;
                        }
                        DataRow row = _DetailDatas.Find(code);
                        rows.ProcessName = row[Masters.売上項目マスター.工程名.ToString()].ToString();
                        rows.ProcessDetailsNo = int.Parse(row[Masters.売上項目マスター.工程詳細no.ToString()].ToString());
                        rows.ProcessMoreName = row[Masters.売上項目マスター.工程詳細名.ToString()].ToString();
                        rows.RevenueItemId = int.Parse(row[Masters.売上項目マスター.売上項目id.ToString()].ToString());
                    }
                }

                // 各部の初期化
                // 伝票日付に実行日を指定
                dtp_DocumentDate.Value = DateTime.Now;

                // These are defaults for a new slip. When _searchData is null,
                // setTermsDataForUIControl returns at once and these defaults stay; otherwise it
                // overwrites them with the loaded values.
                dtp_BillingDate.Value = null;

                dtp_DatePayment.Value = null;

                //　登録状態
                if (Globals.InitParam.Mode.AppMode.Equals(CommonConstantClass.APP_MODE_CM))
                {
                    rbt_Dummy.Checked = true;
                }
                else
                {
                    rbt_Real.Checked = true;
                }

                // 消費税率テーブルから最新の消費税率を取得
                getConsumptionTaxTableData();

                // The lines are written into the grid in list order. copy in grid_KeyDown relies
                // on grid row index matching list index.
                foreach (SalesInputData s in _SalesListDatas)
                {
                    // グリッドデータの設定
                    setGridData(s);
                }

                // 画面コントロール各部に値を格納
                setTermsDataForUIControl();

                // 非課税の設定を修正
                checkTaxExemption();

                // 合計/消費税の更新
                setUnitPrice();
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    ex.Message,
                    Application.ProductName,
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 画面コントロール各部に値を格納
        /// </summary>
        private void setTermsDataForUIControl()
        {
            // Nothing is loaded for a new slip, so the controls keep the defaults set in Load.
            if (_searchData == null)
            {
                return;
            }
            if (_searchData.InstructionsNum != null)
            {
                // The comma-separated instruction numbers are shown one per line, for example
                // "101,102" becomes "101", newline, "102". Text is appended, so anything already
                // in the box is kept in front.
                string[] val = _searchData.InstructionsNum.Split(',');
                for (int i = 0; i < val.Length; i++)
                {
                    string v = val[i];
                    lbx_InstructionsNumber.Text += v;
                    if (i < val.Length - 1)
                    {
                        lbx_InstructionsNumber.Text += Environment.NewLine;
                    }
                }
            }
            else
            {
                lbx_InstructionsNumber.Text = string.Empty;
            }
            // Estimate numbers are split and shown the same way. With no estimate number the box
            // is left unchanged.
            if (_searchData.EstimatedNum != null)
            {
                string[] val = _searchData.EstimatedNum.Split(',');
                for (int i = 0; i < val.Length; i++)
                {
                    string v = val[i];
                    // 見積番号
                    tbx_EstimateNum.Text += v;
                    if (i < val.Length - 1)
                    {
                        tbx_EstimateNum.Text += Environment.NewLine;
                    }
                }
            }

            txb_CostQuoteNo.Text = _searchData.CostQuoteNo;

            //　伝票番号
            tbx_SlipNum.Text = _searchData.SlipNum;

            // 顧客会社名
            if (string.IsNullOrEmpty(_searchData.Customer))
            {
                // An empty customer ID selects the blank entry inserted at index 0 by
                // SetCustomerNameComboBox.
                cmb_CustomerName.ItemSelect(CommonConstantClass._BlankCode);
            }
            else
            {
                // Items are matched on _Code, which holds the customer ID, and the matching item's
                // Id is used both for the selection and for the customer code box.
                foreach (CustomComboBoxItemType row in cmb_CustomerName.Items)
                {
                    if (row._Code.Equals(_searchData.Customer))
                    {
                        cmb_CustomerName.ItemSelect(row.Id);
                        tbx_CustomerCode.Text = row.Id;
                        break;
                    }
                }
            }
            // 営業担当者
            if (string.IsNullOrEmpty(_searchData.SalesRepresentative))
            {
                cmb_Sales.ItemSelect("0");
            }
            else
            {
                cmb_Sales.ItemSelect(_searchData.SalesRepresentative);
            }
            // 伝票日付
            dtp_DocumentDate.Value = _searchData.DocumentDate;

            getConsumptionTaxTableData();

            // 請求日
            dtp_BillingDate.Value = _searchData.BillingDate;

            // 入金予定日
            dtp_DatePayment.Value = _searchData.DatePayment;

            // The billing list depends on the customer, so it is filled before the billing number
            // is selected. An empty or non-numeric customer ID makes int.Parse throw, which Load's
            // catch reports.
            setBillingData(int.Parse(_searchData.Customer));
            // 請求先
            cmb_Billing.ItemSelect(_searchData.BillingNo.Value.ToString());
            txb_Billing.Text = _searchData.BillingNo.Value.ToString();
            // With a real billing entry selected, stored billing and payment dates are kept. A
            // missing date is computed from the customer data in _MasterCustomerRegData.
            if (cmb_Billing.SelectedItem.Id != CommonConstantClass._BlankCode)
            {
                getBillingData(int.Parse(cmb_Billing.SelectedItem.Id));
                if (_searchData.BillingDate != null)
                {
                    dtp_BillingDate.Value = _searchData.BillingDate;
                }
                else
                {
                    setBillingDate(_MasterCustomerRegData);
                }

                if (_searchData.DatePayment != null)
                {
                    dtp_DatePayment.Value = _searchData.DatePayment;
                }
                else
                {
                    setDatePayment(_MasterCustomerRegData);
                }
            }

            // 伝票発行状態
            if (_searchData.Billing == 1)
            {
                // A slip issue status of 1 selects confirmed; any other value, including an
                // unparsed one, selects interim.
                rdb_Confirm.Checked = true;
            }
            else
            {
                rdb_Interim.Checked = true;
            }
            // 税区分
            if (string.IsNullOrEmpty(_searchData.TaxCategory))
            {
                cmb_TaxCategory.SelectedIndex = 0;
            }
            else
            {
                cmb_TaxCategory.ItemSelect(_searchData.TaxCategory);
            }

            // 課税方法
            cmb_TaxationMethod.ItemSelect(_searchData.TaxationMethod.ToString());
            checkTaxationMethod();

            //　合計から値引
            tbx_Discount.Text = _searchData.Discount.ToString();

            // メモ
            txb_Memo.Text = _searchData.Memo;

            // 見積備考

            txb_ProcessMemo.Text = _searchData.ProcessMemo;
            // 通貨フラグ
            if (_searchData.CurrencyFlag == 0)
            {
                // A currency flag of 0 checks rbn_En; any other value checks rbn_Dol.
                rbn_En.Checked = true;
            }
            else
            {
                rbn_Dol.Checked = true;
            }

            // 為替レート
            if (_searchData.ExchangeRate != null)
            {
                tbx_Rate.Text = _searchData.ExchangeRate.ToString();
            }
            else
            {
                tbx_Rate.Text = string.Empty;
            }

            // 登録状態
            if (_searchData.RegistrationStatus == 1)
            {
                // A stored registration status of 1 selects real and anything else dummy,
                // overriding the mode-based default set in Load.
                rbt_Real.Checked = true;
            }
            else
            {
                rbt_Dummy.Checked = true;
            }

            // 送付状態
            if (_searchData.sendStatus == 1)
            {
                // A send status of 1 selects sent; any other value selects not sent.
                rbt_Send.Checked = true;
            }
            else
            {
                rbt_NotSend.Checked = true;
            }

            // 非課税の設定を修正
            checkTaxExemption();

            // 変更判定ようフラグ
            _isInstructionsNumber = true;
        }

        /// <summary>
        /// 顧客Noコンボセット
        /// </summary>
        private void SetCustomerNameComboBox()
        {
            // Fills the sales staff, tax category, taxation method and customer combo boxes. A
            // failure shows a message and leaves the remaining lists unfilled.
            DBAccess sdb = null;
            try
            {
                // 営業担当者 コンボボックスの設定
                List<CommonClassLib.Types.Db.Tables.PostgreSQL.社員マスターTableDataSetType> rows = new List<CommonClassLib.Types.Db.Tables.PostgreSQL.社員マスターTableDataSetType>();
                // Only the staff returned by GetWithoutGoOffWorkDay are offered.
                foreach (StaffData sd in StaffInfo.GetWithoutGoOffWorkDay())
                {
                    rows.Add(sd.Get社員());
                }
                cmb_Sales.Create(rows.ToArray(), true);
                cmb_Sales.SelectedIndex = 0;

                sdb = new DBAccess(Globals.InitParam);
                sdb.Connect();

                // 税区分コンボボックス
                DataRowCollection masterRows = sdb.Select区分マスターFor区分id(CommonConstantClass.区分コード_税区分);

                CustomComboBoxItemType item;

                foreach (DataRow masterRow in masterRows)
                {
                    // Tax category items pair each division code with its name; the first item is
                    // selected by default.
                    item = new CustomComboBoxItemType(masterRow[共通TableDataSetType.区分コード.ToString()].ToString(), masterRow[共通TableDataSetType.名称.ToString()].ToString());
                    cmb_TaxCategory.Items.Add(item);
                }
                cmb_TaxCategory.SelectedIndex = 0;

                // 課税方法コンボボックス
                masterRows = sdb.Select区分マスターFor区分id(CommonConstantClass.区分コード_課税方法);

                foreach (DataRow masterRow in masterRows)
                {
                    // Taxation method items are built the same way from their own division ID.
                    item = new CustomComboBoxItemType(masterRow[共通TableDataSetType.区分コード.ToString()].ToString(), masterRow[共通TableDataSetType.名称.ToString()].ToString());

                    cmb_TaxationMethod.Items.Add(item);
                }
                cmb_TaxationMethod.SelectedIndex = 0;

                // 取引先
                masterRows = sdb.Select顧客マスター();

                foreach (DataRow masterRow in masterRows)
                {
                    item = new CustomComboBoxItemType(masterRow[顧客マスターTableDataSetType.得意先コード.ToString()].ToString(), masterRow[顧客マスターTableDataSetType.会社名.ToString()].ToString());
                    // _Code keeps the customer ID, separate from the customer code shown as the
                    // item's code. setTermsDataForUIControl and the reference button both read
                    // _Code.
                    item._Code = masterRow[顧客マスターTableDataSetType.顧客id.ToString()].ToString();
                    cmb_CustomerName.Items.Add(item);
                }
                item = new CustomComboBoxItemType(CommonConstantClass._BlankCode, CommonConstantClass._BlankName);
                item._Code = CommonConstantClass._BlankCode;
                // A blank entry goes in at index 0 and is selected, so a new slip starts with no
                // customer.
                cmb_CustomerName.Items.Insert(0, item);
                cmb_CustomerName.SelectedValue = CommonConstantClass._BlankCode;
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    ex.Message,
                    Application.ProductName,
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
            finally
            {
                if (sdb != null)
                {
                    sdb.Disconnect();
                }
            }
        }

        /// <summary>
        /// グリッドのコンボボックス周り
        /// </summary>
        private void SetGridMember()
        {
            DBAccess sdb = null;
            try
            {
                // Builds lookup tables for the grid's unit and sales item combo columns, using
                // "Display" for text and an int "Value" for the stored code.
                sdb = new DBAccess(Globals.InitParam);
                sdb.Connect();
                DataRowCollection rows = sdb.Select区分マスターFor区分id(CommonConstantClass.区分コード_単位);

                // 単位コンボボックス

                DataTable table = new DataTable(clm_Unit.Name);
                table.Columns.Add("Display", typeof(string));
                table.Columns.Add("Value", typeof(int));

                foreach (DataRow row in rows)
                {
                    // Unit codes are added as strings into the int Value column, where DataTable
                    // converts them; a non-numeric code throws.
                    table.Rows.Add(new object[] { row[CommonClassLib.Types.Db.Tables.PostgreSQL.区分マスターDataSetType.名称.ToString()].ToString(), row[CommonClassLib.Types.Db.Tables.PostgreSQL.区分マスターDataSetType.区分コード.ToString()].ToString() });
                }
                {
                    DataGridViewComboBoxColumn clm_Unit_Cmb = (DataGridViewComboBoxColumn)grid.Columns[clm_Unit.Name];
                    DataRow row = table.NewRow();
                    // The blank entry at index 0 uses int.Parse on the blank code, so that code
                    // must be numeric.
                    row["Value"] = int.Parse(CommonConstantClass._BlankCode);
                    row["Display"] = CommonConstantClass._BlankName;
                    table.Rows.InsertAt(row, 0);
                    clm_Unit_Cmb.DataSource = table;
                    clm_Unit_Cmb.ValueMember = "Value";
                    clm_Unit_Cmb.DisplayMember = "Display";

                    // 売上項目コンボボックス
                    DataRowCollection rows2 = sdb.Select売上項目マスター();
                    // The sales item master rows are kept in _DetailDatas for the lookups in
                    // SalesInputForm_Load.
                    _DetailDatas = rows2;
                    DataTable table2 = new DataTable(clm_Detail.Name);
                    table2.Columns.Add("Display", typeof(string));
                    table2.Columns.Add("Value", typeof(int));

                    foreach (DataRow row2 in rows2)
                    {
                        table2.Rows.Add(new object[] { row2[Masters.売上項目マスター.売上項目名.ToString()].ToString(), int.Parse(row2[Masters.売上項目マスター.売上項目id.ToString()].ToString()) });
                    }
                    {
                        DataGridViewComboBoxColumn clm_Detail_Cmb = (DataGridViewComboBoxColumn)grid.Columns[clm_Detail.Name];
                        clm_Detail_Cmb.DataSource = table2;
                        clm_Detail_Cmb.ValueMember = "Value";
                        clm_Detail_Cmb.DisplayMember = "Display";
                    }
                }

                // Mono は列のリストをセルのひな形にだけ設定するので、既にある行(最初の入力行)のセルにも設定する(.NET では設定済み)
                foreach (DataGridViewRow gridRow in grid.Rows)
                {
                    foreach (DataGridViewComboBoxColumn column in new[] { clm_Unit, clm_Detail })
                    {
                        DataGridViewComboBoxCell cell = (DataGridViewComboBoxCell)gridRow.Cells[column.Index];
                        // Only cells without a data source are changed, so rows that already have
                        // their lists are left untouched.
                        if (cell.DataSource == null)
                        {
                            cell.DataSource = column.DataSource;
                            cell.ValueMember = column.ValueMember;
                            cell.DisplayMember = column.DisplayMember;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    ex.Message,
                    Application.ProductName,
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
            finally
            {
                if (sdb != null)
                {
                    sdb.Disconnect();
                }
            }
        }

        /// <summary>
        /// 貼り付け処理（右クリック貼り付け）
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cms_gridMenu_PasteClick(object sender, EventArgs e)
        {
            try
            {
                // The menu sends a made-up Ctrl+V key event, so menu paste and keyboard paste run
                // the same code.
                KeyEventArgs parameter = new KeyEventArgs(Keys.V | Keys.Control);
                grid_KeyDown(grid, parameter);
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    ex.Message,
                    Application.ProductName,
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// キーダウンイベント　コピー＆ペースト処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grid_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {

                // コピー処理
                if (e.KeyCode == Keys.C && (e.Modifiers & Keys.Control) == Keys.Control)
                {
                    // Copy is refused when the first selected row is the empty new-row
                    // placeholder. With no selected row, SelectedRows[0] throws and the catch
                    // shows the message.
                    if (grid.SelectedRows[0].IsNewRow)
                    {
                        return;
                    }

                    // Each copy replaces the buffer. Grid row index is used directly as the index
                    // into _SalesListDatas, so the two must stay in the same order.
                    _copyBuffer = new List<SalesInputData>();

                    SalesInputData tag;
                    foreach (DataGridViewRow row in grid.SelectedRows)
                    {
                        tag = _SalesListDatas[row.Index];
                        SalesInputData da = tag.DeepCopy();
                        // The detail number and sales detail ID are cleared on the copies, so
                        // pasted lines keep no identifiers of their source lines.
                        da.MoreNum = null;
                        da.SalesDetailsID = null;

                        _copyBuffer.Add(da);
                    }
                }
                else
                    // 貼り付け処理
                    if (e.KeyCode == Keys.V && (e.Modifiers & Keys.Control) == Keys.Control && _copyBuffer != null)
                {
                    // Every buffered line is pasted through setPasteGridData. The buffer is kept,
                    // so the same lines can be pasted again; before any copy the buffer is null
                    // and paste does nothing.
                    foreach (SalesInputData data in _copyBuffer)
                    {
                        setPasteGridData(data);
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    ex.Message,
                    Application.ProductName,
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// コピー処理（右クリックコピー）
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cms_gridMenu_CopyClick(object sender, EventArgs e)
        {
            try
            {
                // Sends a made-up Ctrl+C key event so menu copy and keyboard copy share
                // grid_KeyDown.
                KeyEventArgs parameter = new KeyEventArgs(Keys.C | Keys.Control);
                grid_KeyDown(grid, parameter);
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    ex.Message,
                    Application.ProductName,
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// コンテキストメニューのオープン（有効・無効を設定）
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cms_gridMenu_Opened(object sender, EventArgs e)
        {
            try
            {
                // With no selected row every menu item is disabled, and with exactly one all are
                // enabled. With several selected rows the items keep their previous state.
                if (grid.SelectedRows.Count == 0)
                {
                    foreach (ToolStripItem item in cms_gridMenu.Items)
                    {
                        item.Enabled = false;
                    }
                    return;
                }
                else if (grid.SelectedRows.Count == 1)
                {
                    DataGridViewRow row = grid.CurrentRow;
                    foreach (ToolStripItem item in cms_gridMenu.Items)
                    {
                        item.Enabled = true;
                    }
                }
            }
            catch (Exception ex)
            {
                // After an error all items are enabled again, so the menu is not left unusable.
                foreach (ToolStripItem item in cms_gridMenu.Items)
                {
                    item.Enabled = true;
                }

                MessageBox.Show(
                    ex.Message,
                    Application.ProductName,
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// Returns true only when the model name, quantity, unit, unit price, amount and remarks
        /// cells are all non-null; an empty string still counts as filled.
        /// </summary>
        private bool isGridViewRow(DataGridViewRow row)
        {
            bool chk = false;
            if (row.Cells[clm_ModelName.Name].Value != null
                && row.Cells[clm_Quantity.Name].Value != null
                && row.Cells[clm_Unit.Name].Value != null
                && row.Cells[clm_UnitPrice.Name].Value != null
                && row.Cells[clm_Amount.Name].Value != null
                && row.Cells[clm_Remarks.Name].Value != null)
            {
                chk = true;
            }
            else
            {
                chk = false;
            }
            return chk;
        }

        #region イベント関係

        /// <summary>
        /// 顧客参照ボタンクリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btn_EstimateVersionRef_Click(object sender, EventArgs e)
        {
            try
            {
                //　顧客を取得
                CustomComboBoxItemType comboBox = cmb_CustomerName.SelectedItem;
                // The reference dialog needs a selected, non-blank customer; each failing check
                // shows a message and returns without opening anything.
                if (comboBox == null)
                {
                    ShowDefaultErrorMessageBox("顧客を選択してください");
                    return;
                }
                string customer = comboBox._Code;
                if (customer.Equals(CommonConstantClass._BlankCode))
                {
                    ShowDefaultErrorMessageBox("顧客を選択してください");
                    return;
                }
                if (string.IsNullOrEmpty(customer))
                {
                    ShowDefaultErrorMessageBox("得意先コードが無いため、顧客先参照を行うことができません");
                    return;
                }
                // 顧客先参照ダイアログ起動
                MasutaMentenansu.MasterCustomerReg.MasterCustomerRegForm sMasterCustomerRegForm = new MasutaMentenansu.MasterCustomerReg.MasterCustomerRegForm(MasterCustomerRegFormModeType.ReferenceSalesDialog, customer);
                sMasterCustomerRegForm.ShowDialog();
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    ex.Message,
                    Application.ProductName,
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 顧客明細表示ボタンクリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btn_CustomerDetail_Click(object sender, EventArgs e)
        {
        }
        #endregion
    }
}
