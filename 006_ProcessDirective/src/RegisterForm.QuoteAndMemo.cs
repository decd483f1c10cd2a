/*
 * Loads a quote into the directive form and handles the memo and serial-number buttons, each
 * through a modal sub-dialog. The reference button gets a quote number from the quote list dialog
 * and passes it to getQuoteDataForQuoteNum. That method reads the quote's management row and
 * detail rows into _managementEstimatesTableData, then fills the job fields, client and sales
 * staff controls and the total. The memo button round-trips SalesMemo through RegisterMemoForm.
 * The add button round-trips _retQuoteNo through AddQuoteNoForm. Errors are shown in a message box
 * rather than thrown to the caller.
 */
using System;
using System.Windows.Forms;
using CommonClassLib;
using CommonClassLib.Db;
using ProcessDirective.SubWindow;
using System.Data;
using ProcessDirective.SubWindow.AddQuoteNoForm;

namespace ProcessDirective
{
    /// <summary>
    /// 進行指示画面
    /// </summary>
    public partial class RegisterForm : Form
    {

        /// <summary>
        /// 見積番号参照
        /// </summary>
        private void getQuoteDataForQuoteNum(String selectQuoteNum)
        {
            // Declared outside the try so the finally block can reach it; if the constructor
            // throws, it stays null and the finally skips Disconnect.
            DBAccess dbAccess = null;
            try
            {
                dbAccess = new DBAccess(Globals.InitParam);
                dbAccess.Connect();             // DBに接続

                String quoteNum = selectQuoteNum;

                DataRowCollection rows = null;

                //見積データ取得開始
                rows = dbAccess.Select見積管理テーブルFor見積番号(quoteNum);

                // A new object replaces the previous quote's data on each call, so details from an
                // earlier load are not mixed in. If the query returns no rows, rows[0] throws and
                // the catch reports it.
                _managementEstimatesTableData = new ManagementEstimatesTableData();

                //// データを置き換える
                DataRow r = rows[0];
                _managementEstimatesTableData.見積番号 = r["見積番号"].ToString();
                _managementEstimatesTableData.発行年月 = r["発行年月"].ToString();
                // Direct int casts need the column to hold an int; a DBNull value throws
                // InvalidCastException, which the catch below reports.
                _managementEstimatesTableData.発行連番 = (int)r["発行連番"];
                _managementEstimatesTableData.顧客ID = (int)r["顧客id"];

                // DBNull.ToString() gives an empty string, so this test skips DBNull and leaves
                // 請求先No unset rather than casting it.
                if (r["請求先No"] != null && !String.IsNullOrEmpty(r["請求先No"].ToString()))
                {
                    _managementEstimatesTableData.請求先No = (int)r["請求先No"];
                }
                _managementEstimatesTableData.見積内容 = r["見積内容"].ToString();
                _managementEstimatesTableData.受渡場所 = (int)r["受渡場所"];
                _managementEstimatesTableData.支払い条件 = (int)r["支払い条件"];
                _managementEstimatesTableData.営業担当者 = (int)r["営業担当者"];
                _managementEstimatesTableData.有効期限日数 = (int)r["有効期限日数"];

                // The value is parsed from its string form with the current culture; an empty
                // value throws FormatException.
                _managementEstimatesTableData.有効期限 = DateTime.Parse(r["有効期限"].ToString());

                _managementEstimatesTableData.備考 = r["備考"].ToString();

                //空のチェック
                if (r["入力者"] != null && !String.IsNullOrEmpty(r["入力者"].ToString()))
                {
                    _managementEstimatesTableData.入力者 = (int)r["入力者"];
                }

                _managementEstimatesTableData.見積発行日 = DateTime.Parse(r["見積発行日"].ToString());

                _managementEstimatesTableData.更新日時 = DateTime.Parse(r["更新日時"].ToString());

                _managementEstimatesTableData.状態フラグ = r["状態フラグ"].ToString();

                ////見積明細テーブルの取得開始
                rows = dbAccess.Select見積明細テーブルFor見積番号(quoteNum);

                //データセットに登録する

                ////見積明細テーブルデータ登録開始
                DetailsEstimatesTableData data;
                //明細データ数分繰り返し
                foreach (DataRow dr in rows)
                {
                    //明細データオブジェクト生成
                    data = new DetailsEstimatesTableData();

                    //見積管理テーブルに明細を追加登録
                    _managementEstimatesTableData._detailsEstimatesTableDatas.Add(data);

                    //データを置き換える
                    data.見積番号 = dr["見積番号"].ToString();
                    // Each detail row's fields are cast the same way as the header; the unit price
                    // is read as decimal and cast to int, which truncates, so 123.9 becomes 123.
                    data.グループ番号 = (int)dr["グループ番号"];
                    data.シーケンス番号 = (int)dr["シーケンス番号"];
                    data.品名 = dr["品名"].ToString();
                    data.詳細 = (int)dr["詳細"];
                    data.数量 = (int)dr["数量"];
                    data.単位 = (int)dr["単位"];

                    //単価をdecimalで取得
                    Decimal decimalNo = (Decimal)dr["単価"];
                    //decimalNoをintに変換
                    data.単価 = (int)decimalNo;
                }

                // Empty values leave the existing textbox text in place instead of clearing it.
                if (!String.IsNullOrEmpty(_managementEstimatesTableData.見積番号))
                {
                    //見積番号をテキストボックスに設定
                    this.txtEstimation.Text = this._managementEstimatesTableData.見積番号;
                }

                if (!String.IsNullOrEmpty(_managementEstimatesTableData.見積内容))
                {
                    //件名をテキストボックスに設定
                    this.txtJobName.Text = this._managementEstimatesTableData.見積内容;
                }
                // The customer name is looked up in the customer master by the id's string form;
                // when no row matches, cmbClient keeps its current text.
                if (_managementEstimatesTableData.顧客ID.HasValue == true)
                {
                    //顧客IDは空はあり得ない
                    String customerCode = _managementEstimatesTableData.顧客ID.ToString();
                    rows = dbAccess.Select顧客マスターFor顧客id(customerCode);
                    if (rows.Count != 0)
                    {
                        r = rows[0];
                        cmbClient.Text = r["会社名"].ToString();
                    }
                }

                if (_managementEstimatesTableData.営業担当者.HasValue == true)
                {
                    // The combo item is chosen by the sales staff id as a string, not by display
                    // text.
                    cmbOperate.ItemSelect(_managementEstimatesTableData.営業担当者.Value.ToString());
                }

                //金額の計算を行い表示
                int mount = _managementEstimatesTableData.getTotalAmount();
                // The total comes from the loaded detail rows and is shown as a plain integer with
                // no grouping.
                this.txtEstimationPrize.Text = mount.ToString();
            }
            catch (Exception ex)
            {
                // Fields assigned before the failure stay on the new object and the controls
                // already updated keep their values.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
            finally
            {
                // Runs on success and on failure, so a connection opened above is always closed
                // here.
                if (dbAccess != null)
                {
                    dbAccess.Disconnect();
                }
            }
        }

        /// <summary>
        /// 参照ボタン
        /// </summary>
        /// <param name="sender">センダー</param>
        /// <param name="e">イベントパラメータ</param>
        private void btn_QuoteListScreen_Click(object sender, EventArgs e)
        {
            DBAccess dbAccess = null;
            try
            {
                // The dialog is modal, so QuoteNum is read only after the user closes it.
                QuoteDataReferenceForm quoteDataReferenceForm = new QuoteDataReferenceForm();

                //見積一覧画面を表示
                quoteDataReferenceForm.ShowDialog();

                //選択された見積番号ゲット
                String selectQuoteNum = quoteDataReferenceForm.QuoteNum;

                // A null or empty number means nothing was chosen, and the form is left unchanged.
                if (String.IsNullOrEmpty(selectQuoteNum))
                {
                    return;
                }

                //見積番号により、見積データ参照
                getQuoteDataForQuoteNum(selectQuoteNum);
            }
            catch (Exception ex)
            {
                if (dbAccess != null)
                {
                    dbAccess.Disconnect();
                }

                // getQuoteDataForQuoteNum catches its own errors, so this handler mainly reports
                // failures from creating or showing the list dialog.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }

        }

        /// <summary>
        /// メモボタン
        /// </summary>
        /// <param name="sender">センダー</param>
        /// <param name="e">イベントパラメータ</param>
        private void btnMemo_Click(object sender, EventArgs e)
        {
            try
            {
                //メモ登録画面のインスタンス
                RegisterMemoForm registerMemoFrom = new RegisterMemoForm();
                // The current memo is preloaded so the dialog edits the existing text instead of
                // starting blank.
                registerMemoFrom.Memo = this.SalesMemo;
                //後ダイアログ表示
                DialogResult retDialogResult = registerMemoFrom.ShowDialog();

                //登録ボタンが押下されているか
                if (DialogResult.OK == retDialogResult)
                {
                    //メモ内容を格納
                    this.SalesMemo = registerMemoFrom.Memo;
                }
            }
            catch (Exception ex)
            {
                // A failure leaves SalesMemo unchanged because it is only assigned after an OK
                // result.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }

        }

        /// <summary>
        /// 発行連番追加ボタン
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btn_addQuoteNo_Click(object sender, EventArgs e)
        {
            try
            {
                AddQuoteNoForm addQuoteNoForm = new AddQuoteNoForm();

                // The previous result is passed in, so repeated clicks continue from the last
                // value.
                addQuoteNoForm.QuoteNo = this._retQuoteNo;

                // When the client's selected id is not empty, it is parsed as the billing number;
                // a non-numeric id makes int.Parse throw, and the catch below reports it.
                if (!String.IsNullOrEmpty(this.cmbClient.SelectedItem.Id))
                {
                    addQuoteNoForm.BillingNo = int.Parse(this.cmbClient.SelectedItem.Id);
                }

                DialogResult res = addQuoteNoForm.ShowDialog();

                //キャンセルボタン押下時はreturn
                if (res == DialogResult.Cancel)
                {
                    // Only Cancel returns early; any other dialog result stores the dialog's
                    // value.
                    return;
                }

                // The stored number is what the next click passes back into the dialog.
                this._retQuoteNo = addQuoteNoForm.getAddQuoteNo();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 作業環境で使用されているリソースのクリーンアップを行います。
        /// </summary>
        /// <param name="disposing">作業環境管理対象のリソース場合は true であり、マネージ リソースのみを破棄する場合は false を設定します</param>
        protected override void Dispose(bool disposing)
        {
            // Designer components are released only on an explicit dispose; the base call runs in
            // both cases.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
