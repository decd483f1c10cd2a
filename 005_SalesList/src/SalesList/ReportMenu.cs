/*
 * A menu form with three actions: importing payment records from a workbook, and opening the
 * receivables-balance form and the payment-reconciliation form as modal dialogs. The import
 * handler reads a target month and then one row per payment into a list, and it checks every row
 * before any database work. After the user confirms, one transaction deletes that month's payment
 * records and inserts the new ones. Any exception is shown in a message box, with Rollback called
 * if a database object exists. The finally block closes the workbook and disconnects on every
 * path.
 */
using CommonClassLib;
using CommonClassLib.Db;
using CommonProcessLib;
using CommonProcessLib.ExcelOutput;
using PayMaster.Properties;
using SalesInput;
using SellTakesResidual;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace SalesList
{
    public partial class ReportMenu : Form
    {
        /// <summary>
        /// 支払管理システムのメインフォームのコンストラクタ
        /// </summary>
        public ReportMenu()
        {
            InitializeComponent();
        }

        /// <summary>
        /// インポートボタン押下処理
        /// </summary>
        /// <param name="sender">イベント情報</param>
        /// <param name="e">イベント引数</param>
        private void btn_PaymentImport_Click(object sender, EventArgs e)
        {
            // ファイルダイアログ表示
            string filePath = string.Empty;
            // The dialog writes the chosen path into filePath, and the import runs only when it
            // returns OK; for any other result the finally block runs with nothing to release.
            var rtn = CommonFileDialog.showLoadFileDialog(ref filePath);

            // These are declared outside try so that catch and finally can reach them; they stay
            // null until created, and the cleanup checks rely on that.
            ExcelObject excelObj = null;
            DBAccess dbAccess = null;

            try
            {
                if (rtn == DialogResult.OK)
                {
                    excelObj = new ExcelObject(false, false, filePath);
                    int count = 0;
                    List<PaymentInformationData> PaymentDataList = new List<PaymentInformationData>();

                    //インポート対象の年月を取得する
                    string targetDate = string.Empty;
                    // Row 3, column 8 holds the target year and month; the first argument is the
                    // row, since the loop below advances it while the column stays fixed.
                    targetDate = excelObj.getCellData(3, 8);
                    if (string.IsNullOrEmpty(targetDate))
                    {
                        ShowErrorDialog("『インポート対象年月』が入力されていません");
                        return;
                    }
                    // Appending "/01" turns the month text into that month's first day; text that
                    // TryParse rejects is echoed back in the error and stops the import before any
                    // database work.
                    string targetFirstDate = string.Format("{0}/01", targetDate);
                    DateTime ConvertDt;
                    var checkRet = DateTime.TryParse(targetFirstDate, out ConvertDt);
                    if (!checkRet)
                    {
                        var msg = string.Format("インポート対象年月に不正な値が入力されています。\n\r 入力年月『{0}』", targetDate);
                        ShowErrorDialog(msg);
                        return;
                    }//end if

                     //月の始まり日、終わり日を取得し、削除情報の入力日のチェック用とする
                    var startDate = ConvertDt;
                    // Moving one month ahead and back one day gives the target month's last day,
                    // for example the 30th for a 30-day month or the 28th or 29th for February.
                    // startDate and endDate bound the delete below.
                    var endDate = startDate.AddMonths(1).AddDays(-1);

                    // Each pass reads one row, starting at row 3; the first row whose column 2 is
                    // empty ends the list, so no row below a blank date cell is read.
                    while (true)
                    {
                        PaymentInformationData data = new PaymentInformationData();
                        string paymentDateText = string.Empty;
                        //入金日
                        paymentDateText = excelObj.getCellData(3 + count, 2);
                        if (string.IsNullOrEmpty(paymentDateText))
                        {
                            break;
                        }
                        // DateTime.Parse and int.Parse throw on unreadable text; the catch then
                        // shows the exception message, and because dbAccess is still null nothing
                        // is rolled back.
                        data.PaymentDay = DateTime.Parse(paymentDateText);
                        //請求先NO
                        paymentDateText = excelObj.getCellData(3 + count, 3);
                        if (string.IsNullOrEmpty(paymentDateText))
                        {
                            // A missing billing number, amount or remark on any row returns before
                            // the confirmation, so a partly read sheet is never written.
                            ShowErrorDialog("請求先noが不足しています");
                            return;
                        }
                        data.BillingNo = int.Parse(paymentDateText);
                        //入金金額
                        var amount = excelObj.getCellDataForValue(3 + count, 5);
                        if (amount == null)
                        {
                            ShowErrorDialog("入金金額が不足しています");
                            return;
                        }
                        // The amount is converted through its text, so a fractional cell value
                        // such as 1000.5 makes int.Parse throw.
                        data.DepositAmount = int.Parse(amount.ToString());
                        //備考
                        paymentDateText = excelObj.getCellData(3 + count, 6);
                        if (string.IsNullOrEmpty(paymentDateText))
                        {
                            ShowErrorDialog("備考が不足しています");
                            return;
                        }
                        data.Remarks = paymentDateText.ToString();

                        PaymentDataList.Add(data);
                        count++;
                    }

                    //メッセージを作成し確認を取る
                    var qm = string.Empty;
                    qm = string.Format("{0}～{1}のデータの削除を行い、入金情報を登録します。よろしいでしょうか？\n(『いいえ』を選択した場合、全ての処理を中断します)"
                                        , startDate.ToString("yyyy/MM/dd"), endDate.ToString("yyyy/MM/dd"));
                    // The question names the exact date range to be deleted; answering No returns
                    // with the database untouched and the workbook still closed by finally.
                    var ret = MessageBox.Show(qm, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                    //メッセージの確認で「いいえ」が押下された場合は何もせずに処理を抜ける
                    if (ret == DialogResult.No)
                    {
                        return;
                    }

                    //現行ユーザ情報を取得
                    var args = Environment.GetCommandLineArgs();

                    dbAccess = new DBAccess(Globals.InitParam);
                    dbAccess.Connect();
                    // The delete and every insert run inside this transaction and become permanent
                    // only at Commit; an exception before that reaches the Rollback call in the
                    // catch.
                    dbAccess.Transaction();
                    //今の仕様では古いデータを削除するのみ。
                    dbAccess.Delete入金情報テーブルFor開始入金日AND終了入金日(startDate, endDate);
                    foreach (var temp in PaymentDataList)
                    {
                        //入金情報を入金情報テーブルに登録
                        dbAccess.Insert入金情報テーブル(temp.BillingNo, temp.PaymentDay, temp.DepositAmount, int.Parse(args[1].ToString()), temp.Remarks);
                    }

                    dbAccess.Commit();

                    MessageBox.Show("入金情報インポートに成功しました", Application.ProductName);

                }

            }
            catch (Exception ex)
            {
                if (dbAccess != null)
                {
                    dbAccess.Rollback();
                }

                // Any exception whose message contains 23505 is reported as the same billing
                // target being registered twice for one payment day; all other messages are shown
                // as they are.
                if (ex.Message.IndexOf("23505") != -1)
                {
                    MessageBox.Show("同じ入金日に、同一の請求先は登録できません", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
                }
                else
                {
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
                }

            }
            finally
            {
                // This runs after every path, including the early validation returns, so the
                // workbook is always closed and released.
                if (excelObj != null)
                {
                    excelObj.CloseBook();
                    excelObj.Release();

                }
                if (dbAccess != null)
                {
                    dbAccess.Disconnect();
                }
            }
        }

        /// <summary>
        /// 売掛残出力ボタン押下時処理
        /// </summary>
        /// <param name="sender">イベント情報</param>
        /// <param name="e">イベント引数</param>
        private void btn_SellTakesResidual_Click(object sender, EventArgs e)
        {
            // ShowDialog blocks this menu until the opened form closes.
            SellTakesResidualForm form = new SellTakesResidualForm();
            form.ShowDialog();
        }

        /// <summary>
        /// エラーダイアログ displays error dialog
        /// </summary>
        /// <param name="msg">エラーメッセージ error message</param>
        private void ShowErrorDialog(string msg)
        {
            // This only shows the message; each caller must return on its own afterwards to stop
            // its processing.
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
        }

        /// <summary>
        /// 入金金額突合せ一覧出力ボタン押下時処理
        /// </summary>
        /// <param name="sender">イベント情報</param>
        /// <param name="e">イベント引数</param>
        private void btn_PaymentDiff_Click(object sender, EventArgs e)
        {
            try
            {
                // Exceptions raised while creating or showing the reconciliation form are caught
                // here and shown as an error dialog.
                PaymentDiff.PaymentDiffForm form = new PaymentDiff.PaymentDiffForm();
                form.ShowDialog();
            }
            catch (Exception ex)
            {
                this.ShowErrorDialog(ex.Message);
            }
        }

        private void ReportMenu_Load(object sender, EventArgs e)
        {
            // The configured revision is appended to the designer title each time the form loads.
            this.Text = string.Format("{0} [Rev {1}]", this.Text, Globals.InitParam.VERSION);
            // In CM mode the icon and background colour are replaced, in the same way as in
            // InputSlipForm.
            if (Globals.InitParam.Mode.AppMode.Equals(CommonConstantClass.APP_MODE_CM))
            {
                this.Icon = Resources.iconM;
                this.BackColor = CommonConstantClass.CM_FORM_COLOR;
            }
        }

        private void btnBack_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
