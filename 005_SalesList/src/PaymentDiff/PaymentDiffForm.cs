/*
 * Builds a spreadsheet that sets the planned payments and the payments received for one billing
 * customer (or all of them) side by side, over a chosen date range. On load, the form fills the
 * customer combo box from the billing master and sets the range to the current month. The two date
 * handlers keep the start no later than the end. The output button reads two row sets from the
 * database, groups both by 請求先no into PaymentDiffData objects, and passes the list to excelOutput.
 * excelOutput copies a template workbook and writes the search criteria, one block per customer,
 * and row borders.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using CommonClassLib;
using CommonClassLib.Db;
using System.Data;
using System.IO;
using CommonControlsLib;
using CommonControlsLib.Controls;
using CommonProcessLib;
using CommonProcessLib.ExcelOutput;

namespace PaymentDiff
{
    public partial class PaymentDiffForm : Form
    {
        /// <summary>
        /// Id of the combo entry that stands for every customer; it reaches the queries as -1
        /// through int.Parse.
        /// </summary>
        private static string _AllCode = "-1";
        private static string _AllName = "全て";

        /// <summary>
        /// First sheet row for customer blocks; every block is written between column B
        /// (fromRangeFormat) and column J (toRangeFormat).
        /// </summary>
        private static int startRow = 9;
        private static string fromRangeFormat = "B{0}";
        private static string toRangeFormat = "J{0}";

        private void ShowErrorDialog(string msg)
        {
            MessageBox.Show(msg, 
                Application.ProductName, 
                MessageBoxButtons.OK, 
                MessageBoxIcon.Error, 
                MessageBoxDefaultButton.Button1);
        }

        public PaymentDiffForm()
        {
            InitializeComponent();
        }

        private void PaymentDiffForm_Load(object sender, EventArgs e)
        {
            // Appends the revision from the shared init parameters to the designer title.
            this.Text = string.Format("{0} [Rev {1}]", this.Text, Globals.InitParam.VERSION);
            if (Globals.InitParam.Mode.AppMode.Equals(CommonConstantClass.APP_MODE_CM))
            {
                this.Icon = global::PayMaster.Properties.Resources.iconM;
                this.BackColor = CommonConstantClass.CM_FORM_COLOR;
            }

            // The master has to be loaded before the dates are set; if loading throws, the
            // exception is raised again out of Load.
            SetCustomerNameComboBox();
            
            DateTime now = DateTime.Now;
            // The start is set first and the end afterwards, so the month-end value replaces any
            // end the start handler may have moved.
            this.dtp_Start.Value = new DateTime(now.Year, now.Month, 1);
            int daysOfMonth = DateTime.DaysInMonth(now.Year, now.Month);
            this.dtp_End.Value = new DateTime(now.Year, now.Month, daysOfMonth);
        }

        private void SetCustomerNameComboBox()
        {
            DBAccess db = null;
            try
            {
                db = new DBAccess(Globals.InitParam);
                db.Connect();

                CustomComboBoxItemType type;
                // Each master row becomes an item whose Id is 請求先no and whose Name is 請求先名,
                // matching the ValueMember and DisplayMember set in the designer.
                DataRowCollection drs = db.Select請求先マスター();
                foreach (DataRow dr in drs)
                {
                    type = new CustomComboBoxItemType(dr["請求先no"].ToString(), dr["請求先名"].ToString());
                    this.cmb_CustomersData.Items.Add(type);
                }

                type = new CustomComboBoxItemType(_AllCode, _AllName);
                // The "all" entry is put at index 0 after the loop and selected, so a customer is
                // always selected before output runs.
                this.cmb_CustomersData.Items.Insert(0, type);
                this.cmb_CustomersData.SelectedIndex = 0;
            }
            catch (Exception e)
            {
                throw e;
            }
            finally
            {
                if (db != null)
                {
                    // Runs on success or failure, so the connection is closed even when Select or
                    // Add throws.
                    db.Disconnect();
                }
            }
        }

        private void btn_Output_Click(object sender, EventArgs e)
        {
            DBAccess db = null;

            try
            {
                // The pickers hold nullable values, so both are checked before subtracting.
                if ((this.dtp_Start.Value.HasValue == false) ||
                    (this.dtp_End.Value.HasValue == false))
                {
                    ShowErrorDialog("開始日、または終了日が入力されていません");
                    return;
                }

                TimeSpan ts = this.dtp_End.Value.Value - this.dtp_Start.Value.Value;
                // TotalMilliseconds catches an end that is earlier by less than a day, which
                // ts.Days (truncated to 0) would let through.
                if (ts.TotalMilliseconds < 0)
                {
                    ShowErrorDialog("終了日付が開始日付よりも小さいです");
                    return;
                }
                
                db = new DBAccess(Globals.InitParam);
                db.Connect();

                int kbn = 0;
                // kbn is 1 when the ◯ (send) option is checked and 0 for ×, and it filters only
                // the planned-payment query; the received-payment query does not take it.
                if (rbt_Send.Checked)
                {
                    kbn = 1;
                }
                else
                {
                    kbn = 0;
                }

                // 入金予定情報
                DataRowCollection 入金予定情報PList = db.Select入金予定情報(
                    this.dtp_Start.Value.Value,
                    this.dtp_End.Value.Value,
                    int.Parse(this.cmb_CustomersData.SelectedItem.Id),
                    kbn);
                // Both queries use the same range and customer id, so both row sets can be merged
                // by 請求先no below.
                DataRowCollection 入金予定情報DList = db.Select入金情報(
                    this.dtp_Start.Value.Value,
                    this.dtp_End.Value.Value,
                    int.Parse(this.cmb_CustomersData.SelectedItem.Id));

                List<PaymentDiffData> diffDatas = new List<PaymentDiffData>();

                // 請求先毎に使い分ける
                PaymentDiffData diffData = null;
                int 請求先no = 0;
                // Groups are kept in the order each customer first appears, and planned rows are
                // read first. The linear search means each customer gets one PaymentDiffData
                // however many rows it has.
                foreach (DataRow dr in 入金予定情報PList)
                {
                    diffData = null;

                    // 該当請求先を探す
                    請求先no = (int)dr["請求先no"];
                    foreach (PaymentDiffData d in diffDatas)
                    {
                        if (d.請求先no == 請求先no)
                        {
                            diffData = d;
                            break;
                        }
                    }

                    if (diffData == null)
                    {
                        // Only planned rows carry 会社名, so a group created here keeps the company
                        // name of its first planned row.
                        diffData = new PaymentDiffData(
                            請求先no,
                            dr["請求先名"].ToString(), 
                            dr["会社名"].ToString());
                        diffDatas.Add(diffData);
                    }

                    diffData.add入金予定情報(dr);
                }
                foreach (DataRow dr in 入金予定情報DList)
                {
                    diffData = null;

                    // 該当請求先を探す
                    請求先no = (int)dr["請求先no"];
                    foreach (PaymentDiffData d in diffDatas)
                    {
                        if (d.請求先no == 請求先no)
                        {
                            diffData = d;
                            break;
                        }
                    }

                    if (diffData == null)
                    {
                        // A customer that has received payments but no planned payments gets an
                        // empty company name.
                        diffData = new PaymentDiffData(
                            請求先no,
                            dr["請求先名"].ToString(),
                            string.Empty);
                        diffDatas.Add(diffData);
                    }

                    diffData.add入金情報(dr);
                }

                // Any exception from the Excel output rises to the catch below and is shown as a
                // message.
                excelOutput(diffDatas);
            }
            catch (Exception ex)
            {
                this.ShowErrorDialog(ex.Message);
            }
            finally
            {
                if (db != null)
                {
                    db.Disconnect();
                }
            }
        }

        private void excelOutput(List<PaymentDiffData> diffDatas)
        {
            ExcelObject excel = null;
            try
            {
                string saveFilePath = string.Empty;
                // Suggests a file name that ends in today's date as yyyyMMdd plus ".xls".
                string defFileName = string.Format("{0}{1}", "入金金額突合せ一覧", "(" + System.DateTime.Now.ToString("yyyyMMdd") + ").xls");

                // ファイル保存ダイアログ
                DialogResult dialogRet = CommonFileDialog.showSaveFileDialog(
                    ref saveFilePath, defFileName, "Excelファイル(*.xls)|*.xls;");
                // Cancelling the dialog returns before anything is copied or written.
                if (dialogRet != System.Windows.Forms.DialogResult.OK)
                {
                    return;
                }

                // ファイルコピー
                String templateFilePath = Directory.GetCurrentDirectory() + "\\PaymentDiffExcel\\PaymentDiffExcel.xls";
                File.Copy(templateFilePath, saveFilePath, true);

                excel = new ExcelObject(false, false, saveFilePath);

                int writenRowCount = 0;
                int totalRowCount = diffDatas.Count;
                // 検索条件
                excel.setRangeValue("C3", "C3",
                    this.dtp_Start.Value.Value.ToString("yyyy/MM/dd"));
                excel.setRangeValue("C4", "C4",
                    this.dtp_End.Value.Value.ToString("yyyy/MM/dd"));
                excel.setRangeValue("C5", "C5",
                    this.cmb_CustomersData.SelectedItem.Name);

                // 書き込む行数の取得
                for (int i = 0; i < totalRowCount; i++)
                {
                    PaymentDiffData data = diffDatas[i];
                    int dataMaxCount = data.getMaxCount();
                    object[,] obj = data.getObjectData();
                    string fromRange = string.Format(fromRangeFormat, startRow + writenRowCount);
                    // Each block spans as many rows as its array has in dimension 0. For example,
                    // a first block with 3 rows goes to B9:J11. The next block starts getMaxCount
                    // rows lower, at row 12 when that count is 3.
                    string toRange = string.Format(toRangeFormat, startRow + writenRowCount + (obj.GetLength(0) - 1));
                    excel.setRangeValue(fromRange, toRange, obj);
                    writenRowCount += dataMaxCount;
                }

                // 罫線入れ
                for (int i = 0; i < writenRowCount; i++)
                {
                    string fromRange = string.Format(fromRangeFormat, startRow + i);
                    string toRange = string.Format(toRangeFormat, startRow + i);
                    excel.SetLine(fromRange, toRange);
                }

                excel.ExcelSave();
                excel.Visible(true);
            }
            catch (Exception e)
            {
                // On failure the book is closed before the exception is raised again; Release in
                // finally runs on both paths.
                if (excel != null)
                {
                    excel.CloseBook();
                }
                throw e;
            }
            finally
            {
                if (excel != null)
                {
                    excel.Release();
                }
            }
        }

        private void btnBack_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void dtp_Start_ValueChanged(object sender, EventArgs e)
        {
            try
            {
                if ((this.dtp_Start.Value.HasValue == false) ||
                    (this.dtp_End.Value.HasValue == false))
                {
                    return;
                }

                // 開始日が終了日を超えた場合、終了日を開始日の1か月後の前日にする
                TimeSpan ts = this.dtp_End.Value.Value - this.dtp_Start.Value.Value;
                this.txt_DayDiff.Text = ts.Days.ToString();
                // The end is moved to one day before the same day of the next month. A start on
                // the 15th gives an end on the 14th of the next month. If the next month is
                // shorter, AddMonths clamps to its last day first, then one day is taken off.
                // Setting dtp_End raises its own handler, which sees a gap of zero or more and
                // changes nothing.
                if (ts.Days < 0)
                {
                    DateTime nextMonth = dtp_Start.Value.Value.AddMonths(1);
                    nextMonth = nextMonth.AddDays(-1);
                    this.dtp_End.Value = nextMonth;
                }
            }
            catch (Exception ex)
            {
                this.ShowErrorDialog(ex.Message);
            }
        }

        private void dtp_End_ValueChanged(object sender, EventArgs e)
        {
            try
            {
                if ((this.dtp_Start.Value.HasValue == false) ||
                    (this.dtp_End.Value.HasValue == false))
                {
                    return;
                }

                // 終了日が開始日より前になった場合、開始日を終了日の1か月前にする
                TimeSpan ts = this.dtp_End.Value.Value - this.dtp_Start.Value.Value;
                // txt_DayDiff is a hidden label, so the day count it holds is not shown on screen.
                this.txt_DayDiff.Text = ts.Days.ToString();
                if (ts.Days < 0)
                {
                    // Setting dtp_Start raises the start handler, which sees a non-negative gap
                    // and leaves the end as it is.
                    DateTime perMonth = dtp_End.Value.Value.AddMonths(-1);
                    this.dtp_Start.Value = perMonth;
                }
            }
            catch (Exception ex)
            {
                this.ShowErrorDialog(ex.Message);
            }
        }
    }
}
