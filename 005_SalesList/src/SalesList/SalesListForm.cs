/*
 * Fills the search controls of a sales list form from the database and turns grid contents into
 * totals and invoice input. On load it styles grid_A and appends the revision to the title. In CM
 * mode it swaps the icon and background. It then fills the billing customer and search pattern
 * combo boxes and clears the search fields. Each search pattern row is also kept in
 * _SalesListTableSearchPatterns, keyed by its id, and the unit category rows are kept in _単位データ.
 * The grid totals go into tbx_TotalAmount. getGridCheckDatas collects the slip numbers of checked
 * entries and builds billing master data from the first checked one.
 */
using System;
using System.Windows.Forms;
using CommonControlsLib;
using CommonControlsLib.Controls;
using CommonProcessLib;
using CommonClassLib;
using CommonClassLib.Db;
using System.Collections.Generic;
using System.Data;
using PayMaster.Properties;
using MasutaMentenansu;

namespace SalesList
{
    /// <summary>
    /// 売上一覧フォームです。
    /// </summary>
    public partial class SalesListForm : Form
    {
        /// <summary>
        /// 売上一覧フォームクラスです。
        /// </summary>
        public SalesListForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// 画面ロードイベント(OnLoad)
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void SalesListForm_Load(object sender, EventArgs e)
        {
            // Any exception here is shown in an error dialog and the form keeps whatever setup
            // finished before the failure.
            try
            {
                CommonConstantClass.setPrettyDataGridView(this.grid_A);

                // The revision comes from Globals.InitParam.VERSION and is put in brackets after
                // the title set in the designer.
                this.Text = string.Format("{0} [Rev {1}]", this.Text, Globals.InitParam.VERSION);

                // 画面表示設定
                if (Globals.InitParam.Mode.AppMode.Equals(CommonConstantClass.APP_MODE_CM))
                {
                    // This icon and background color apply only when the app mode equals
                    // APP_MODE_CM; other modes keep the designer defaults.
                    this.Icon = Resources.iconM;
                    this.BackColor = CommonConstantClass.CM_FORM_COLOR;
                }

                // Setup Combobox List
                this.SetCustomerNameComboBox();

                // 画面を初期化
                this.ClearSerchData();
                
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    ex.Message
                    , Application.ProductName
                    , MessageBoxButtons.OK
                    , MessageBoxIcon.Error
                    , MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 請求先コンボボックスを設定します。
        /// </summary>
        private void SetCustomerNameComboBox()
        {
            // db is declared outside the try so the finally block can still disconnect if Connect
            // or any query throws.
            DBAccess db = null;
            try
            {
                // ************************************************
                // データベース処理のロジック
                db = new DBAccess(Globals.InitParam);
                db.Connect();

                // 請求先コンボボックスの制御の準備
                CommonControlsLib.Controls.CustomComboBoxItemType comboItemData;

                //請求先マスターSelect
                DataRowCollection dataRows = db.Select請求先マスター();

                // Each billing master row becomes a combo item whose code is 請求先no and whose
                // display text is 請求先名.
                foreach (DataRow row in dataRows)
                {
                    comboItemData = new CustomComboBoxItemType(row["請求先no"].ToString(), row["請求先名"].ToString());
                    this.cmb_CustomersData.Items.Add(comboItemData);
                }

                // The blank entry is inserted at index 0 after the loop and then selected, so the
                // combo starts on the blank entry rather than the first customer.
                comboItemData = new CustomComboBoxItemType(CommonConstantClass._BlankCode, CommonConstantClass._BlankName);
                this.cmb_CustomersData.Items.Insert(0, comboItemData);
                this.cmb_CustomersData.SelectedIndex = 0;

                // 売上一覧検索パターンテーブルSelect
                dataRows = db.Select売上一覧検索パターンテーブル();
                // The dictionary must exist before the loop below, because
                // setDataSalesListTableSearchPattern adds each row to it.
                _SalesListTableSearchPatterns = new Dictionary<int, SalesListTableSearchPattern>();
                foreach (DataRow row in dataRows)
                {
                    comboItemData = new CustomComboBoxItemType(row["パターンid"].ToString(), row["パターン名称"].ToString());
                    this.cmb_SearchPattern.Items.Add(comboItemData);
                    // Each pattern row is shown in the combo and also cached as a typed object, so
                    // the same id links the combo item to its stored settings.
                    this.setDataSalesListTableSearchPattern(row);
                }

                comboItemData = new CustomComboBoxItemType(CommonConstantClass._BlankCode, CommonConstantClass._BlankName);
                this.cmb_SearchPattern.Items.Insert(0, comboItemData);
                this.cmb_SearchPattern.SelectedIndex = 0;

                // 区分マスター（単位）を保存
                _単位データ = db.Select区分マスターFor区分id(CommonConstantClass.区分コード_単位);
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    ex.Message
                    , Application.ProductName
                    , MessageBoxButtons.OK
                    , MessageBoxIcon.Error
                    , MessageBoxDefaultButton.Button1);
            }
            finally
            {
                // ************************************************
                // データベース切断処理です。
                if (db != null)
                {
                    // Runs whether the queries succeeded or not, so the connection opened above is
                    // released on every path.
                    db.Disconnect();
                }
            } 
        }


        /// <summary>
        /// 売上一覧データの値を設定するメソッド
        /// </summary>
        /// <param name="row"></param>
        private void setDataSalesListTableSearchPattern(DataRow row)
        {
            // Each column is copied only when its string form is non-empty. A DBNull value
            // converts to an empty string, so null columns leave the field at its default. Numeric
            // columns are unboxed with (int), which throws InvalidCastException unless the stored
            // value is exactly an int.
            SalesListTableSearchPattern dat = new SalesListTableSearchPattern();
              
            if (!string.IsNullOrEmpty(row["パターンid"].ToString()))
            {
                dat.パターンid = (int)row["パターンid"];
            }
            if (!string.IsNullOrEmpty(row["パターン名称"].ToString()))
            {
                dat.パターン名称 = row["パターン名称"].ToString();
            }
            if (!string.IsNullOrEmpty(row["納品書no"].ToString()))
            {
                dat.納品書no = (int)row["納品書no"];
            }
            if (!string.IsNullOrEmpty(row["見積番号"].ToString()))
            {
                dat.見積番号 = row["見積番号"].ToString();
            }
            if (!string.IsNullOrEmpty(row["請求先"].ToString()))
            {
                dat.請求先 = (int)row["請求先"];
            }
            if (!string.IsNullOrEmpty(row["納品書発行日開始加減値"].ToString()))
            {
                dat.納品書発行日開始加減値 = (int)row["納品書発行日開始加減値"];
            }
            if (!string.IsNullOrEmpty(row["納品書発行日開始月"].ToString()))
            {
                dat.納品書発行日開始月 = (int)row["納品書発行日開始月"];
            }
            if (!string.IsNullOrEmpty(row["納品書発行日開始日"].ToString()))
            {
                dat.納品書発行日開始日 = (int)row["納品書発行日開始日"];
            }
            if (!string.IsNullOrEmpty(row["納品書発行日終了加減値"].ToString()))
            {
                dat.納品書発行日終了加減値 = (int)row["納品書発行日終了加減値"];
            }
            if (!string.IsNullOrEmpty(row["納品書発行日終了月"].ToString()))
            {
                dat.納品書発行日終了月 = (int)row["納品書発行日終了月"];
            }
            if (!string.IsNullOrEmpty(row["納品書発行日終了日"].ToString()))
            {
                dat.納品書発行日終了日 = (int)row["納品書発行日終了日"];
            }
            if (!string.IsNullOrEmpty(row["請求予定日開始加減値"].ToString()))
            {
                dat.請求予定日開始加減値 = (int)row["請求予定日開始加減値"];
            }
            if (!string.IsNullOrEmpty(row["請求予定日開始月"].ToString()))
            {
                dat.請求予定日開始月 = (int)row["請求予定日開始月"];
            }
            if (!string.IsNullOrEmpty(row["請求予定日開始日"].ToString()))
            {
                dat.請求予定日開始日 = (int)row["請求予定日開始日"];
            }
            if (!string.IsNullOrEmpty(row["請求予定日終了加減値"].ToString()))
            {
                dat.請求予定日終了加減値 = (int)row["請求予定日終了加減値"];
            }
            if (!string.IsNullOrEmpty(row["請求予定日終了月"].ToString()))
            {
                dat.請求予定日終了月 = (int)row["請求予定日終了月"];
            }
            if (!string.IsNullOrEmpty(row["請求予定日終了日"].ToString()))
            {
                dat.請求予定日終了日 = (int)row["請求予定日終了日"];
            }
            if (!string.IsNullOrEmpty(row["入金予定日開始加減値"].ToString()))
            {
                dat.入金予定日開始加減値 = (int)row["入金予定日開始加減値"];
            }
            if (!string.IsNullOrEmpty(row["入金予定日開始月"].ToString()))
            {
                dat.入金予定日開始月 = (int)row["入金予定日開始月"];
            }
            if (!string.IsNullOrEmpty(row["入金予定日開始日"].ToString()))
            {
                dat.入金予定日開始日 = (int)row["入金予定日開始日"];
            }
            if (!string.IsNullOrEmpty(row["入金予定日終了加減値"].ToString()))
            {
                dat.入金予定日終了加減値 = (int)row["入金予定日終了加減値"];
            }
            if (!string.IsNullOrEmpty(row["入金予定日終了月"].ToString()))
            {
                dat.入金予定日終了月 = (int)row["入金予定日終了月"];
            }
            if (!string.IsNullOrEmpty(row["入金予定日終了日"].ToString()))
            {
                dat.入金予定日終了日 = (int)row["入金予定日終了日"];
            }
            if (!string.IsNullOrEmpty(row["指示書番号"].ToString()))
            {
                dat.指示書番号 = row["指示書番号"].ToString();
            }
            if (!string.IsNullOrEmpty(row["請求書番号"].ToString()))
            {
                dat.請求書番号 = (int)row["請求書番号"];
            }
            if (!string.IsNullOrEmpty(row["納品書発行状態"].ToString()))
            {
                dat.納品書発行状態 = row["納品書発行状態"].ToString();
            }
            if (!string.IsNullOrEmpty(row["請求書発行"].ToString()))
            {
                dat.請求書発行 = row["請求書発行"].ToString();
            }
            if (!string.IsNullOrEmpty(row["削除済みを含める"].ToString()))
            {
                dat.削除済みを含める = row["削除済みを含める"].ToString();
            }
            if (!string.IsNullOrEmpty(row["専用伝票"].ToString()))
            {
                dat.専用伝票 = row["専用伝票"].ToString();
            }
            if (!string.IsNullOrEmpty(row["通貨"].ToString()))
            {
                dat.通貨 = row["通貨"].ToString();
            }
            
            // If パターンid was empty, .Value throws. A duplicate id makes Dictionary.Add throw
            // ArgumentException. Either exception reaches the catch in SetCustomerNameComboBox,
            // which then skips the remaining patterns and the unit data load.
            _SalesListTableSearchPatterns.Add(dat.パターンid.Value, dat);
        }

        /// <summary>
        /// 合計金額表記欄を設定します。
        /// </summary>
        private void setTotalAmountA()
        {
            // Every row of grid_A is summed as a double. Each amount cell is parsed from its
            // string form, so a null Value or non-numeric text throws.
            double totalAmount = 0.0;
            foreach (DataGridViewRow row in this.grid_A.Rows)
            {
                totalAmount += double.Parse(row.Cells[this.clm_A_Amount.Name].Value.ToString());
            }

            // The yen radio button picks EN_FORMAT, and any other currency selection uses
            // DOLLAR_FORMAT for the same summed value.
            if (this.rbn_CurrencyEn.Checked == true)
            {
                //通貨が円の場合
                this.tbx_TotalAmount.Text = string.Format(EN_FORMAT, totalAmount);
            }
            else
            {
                //通貨がドルの場合
                this.tbx_TotalAmount.Text = string.Format(DOLLAR_FORMAT, totalAmount);
            }
            
        }

        /// <summary>
        /// 専用伝票用合計金額表記欄を設定します。
        /// </summary>
        private void setTotalAmountB()
        {
            // grid_B amounts are summed as int and found by the column name string. int.Parse
            // rejects text with decimals such as "12.5".
            int totalAmount = 0;
            foreach (DataGridViewRow row in this.grid_B.Rows)
            {
                totalAmount += int.Parse(row.Cells["clm_B_Amount"].Value.ToString());
            }
            // "#,0" adds group separators with no decimals. For example, 1234567 shows as
            // 1,234,567 under a culture that uses commas. No currency choice applies to this
            // total.
            this.tbx_TotalAmount.Text = string.Format("{0:#,0}", totalAmount);
        }

        /// <summary>
        /// 請求書発行・納品書発行ボタンクリック時のデータ抽出処理を行う。
        /// </summary>
        /// <param name="db"></param>
        /// <param name="dataRow"></param>
        private List<int> getGridCheckDatas(DBAccess db, ref DataRowCollection dataRow)
        {
            // The billing data is reset first so it is rebuilt from this call's selection and
            // never carries over from an earlier call.
            List<int> listSlipNum = new List<int>();
            _billingMasterData = null;
            foreach (string key in _SalesListDatas.Keys)
            {
                SalesListDatas aData = _SalesListDatas[key];
                if (aData.isCheck)
                {
                    listSlipNum.Add(aData.SlipNum);
                    // Only the first checked entry in dictionary enumeration order triggers the
                    // master lookup. Later checked entries only add their slip numbers.
                    if (_billingMasterData == null)
                    {
                        // The billing code is taken from the entry's first detail row and parsed
                        // to int. dataRow is passed by ref, so the caller receives the fetched
                        // master rows.
                        dataRow = db.Select請求先マスターFor請求先no(int.Parse(aData.data[0].BillingNameCode));
                        if (dataRow.Count == 0)
                        {
                            // Returns null, not an empty list, so callers can tell this failure,
                            // already reported to the user, from the case where nothing was
                            // checked.
                            ShowErrorDialog("請求先が登録されていません");
                            return null;
                        }
                        // 請求書作成用のマスターデータ作成
                        _billingMasterData = new SalesInput.BillingMasterData();

                        DataRow row = dataRow[0];

                        _billingMasterData.BillingName = row["請求先名"].ToString();
                        _billingMasterData.PostCode = row["郵便番号"].ToString();
                        _billingMasterData.Address1 = row["住所1"].ToString();
                        _billingMasterData.Address2 = row["住所2"].ToString();
                        _billingMasterData.Tighten1 = row["締日1"].ToString();
                        _billingMasterData.Country = row["国名"].ToString();
                        // 敬称 holds a code that is looked up under 区分コード_敬称. The 名称 of the first
                        // matching row becomes Title, and an empty result makes the [0] index
                        // throw.
                        int titleDiv = (int)row["敬称"];

                        DataRowCollection dataRowTitles = db.Select区分マスターFor区分idAnd区分コード(CommonConstantClass.区分コード_敬称, titleDiv);

                        _billingMasterData.Title = dataRowTitles[0]["名称"].ToString();
                    }
                }
            }

            // When nothing is checked the list is empty, _billingMasterData stays null and dataRow
            // is left as the caller passed it.
            return listSlipNum;
        }
    }
}
