/*
 * Lists business master records in a read-only grid, filtered by a summary-date period or, when
 * the checkbox is set, only records with no summary date. On load, the period pickers are set from
 * the summary-day master's start and end dates, falling back to today when either is null, and the
 * grid is filled. The 表示 button refills the grid from the current pickers and checkbox. Both paths
 * go through setDataGrid, which clears and rebuilds every row from
 * OperationMaster.GetSummaryDatas. Closing asks for confirmation and then saves settings,
 * including the form location bound to SummaryView.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

using static CommonClassLib.Globals;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonProcessLib.Process;

namespace ProcessDirective
{
    /// <summary>
    /// 集計日一覧画面(集計用指示書と集計日を期間で一覧する)
    /// </summary>
    public class SummaryForm : Form
    {
        #region [Private Constants]
        /// <summary>
        /// 一覧の列見出し(ProgressFormと同じ表記)
        /// </summary>
        private static readonly string[] COLUMN_HEADERS = { "指示書No", "JOBname", "内/外", "De", "Mde", "Vi", "Md", "Rp", "Vm", "Vc", "Pa", "Ot", "その他", "サンプル", "集計日" };
        #endregion

        #region [Controls]
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Label LblTitle;
        private System.Windows.Forms.Label lblPeriod;
        private System.Windows.Forms.DateTimePicker dtpStart;
        private System.Windows.Forms.DateTimePicker dtpEnd;
        private System.Windows.Forms.CheckBox chkNoSummary;
        private System.Windows.Forms.Button btnSearch;
        private CommonControlsLib.Controls.CustomDataGridView dgvSummary;
        private System.Windows.Forms.Button btnExit;
        #endregion

        #region [Public Methods]
        public SummaryForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// 使用中のリソースを解放する
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Column widths depend on Columns.Count right after each add: 指示書No (1) and JOBname (2)
        /// get 120, and every later column gets 40. 集計日 is then widened to 80.
        /// </summary>
        private void InitializeComponent()
        {
            this.LblTitle = new System.Windows.Forms.Label();
            this.lblPeriod = new System.Windows.Forms.Label();
            this.dtpStart = new System.Windows.Forms.DateTimePicker();
            this.dtpEnd = new System.Windows.Forms.DateTimePicker();
            this.chkNoSummary = new System.Windows.Forms.CheckBox();
            this.btnSearch = new System.Windows.Forms.Button();
            this.dgvSummary = new CommonControlsLib.Controls.CustomDataGridView();
            this.btnExit = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.dgvSummary)).BeginInit();
            this.SuspendLayout();
            this.LblTitle.BackColor = System.Drawing.Color.LightBlue;
            this.LblTitle.Font = new System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.LblTitle.ForeColor = System.Drawing.Color.White;
            this.LblTitle.Image = global::ProcessDirective.Properties.Resources.labelImage;
            this.LblTitle.Location = new System.Drawing.Point(0, 9);
            this.LblTitle.Name = "LblTitle";
            this.LblTitle.Size = new System.Drawing.Size(800, 34);
            this.LblTitle.Text = "　　集計日一覧";
            this.LblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblPeriod.Location = new System.Drawing.Point(12, 56);
            this.lblPeriod.Name = "lblPeriod";
            this.lblPeriod.Size = new System.Drawing.Size(60, 19);
            this.lblPeriod.Text = "集計期間";
            this.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.dtpStart.Location = new System.Drawing.Point(78, 53);
            this.dtpStart.Name = "dtpStart";
            this.dtpStart.Size = new System.Drawing.Size(110, 19);
            this.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.dtpEnd.Location = new System.Drawing.Point(200, 53);
            this.dtpEnd.Name = "dtpEnd";
            this.dtpEnd.Size = new System.Drawing.Size(110, 19);
            this.chkNoSummary.Location = new System.Drawing.Point(330, 53);
            this.chkNoSummary.Name = "chkNoSummary";
            this.chkNoSummary.Size = new System.Drawing.Size(130, 20);
            this.chkNoSummary.Text = "集計日なしのみ";
            this.btnSearch.Location = new System.Drawing.Point(480, 49);
            this.btnSearch.Name = "btnSearch";
            this.btnSearch.Size = new System.Drawing.Size(80, 27);
            this.btnSearch.Text = "表示";
            this.btnSearch.Click += new System.EventHandler(this.btnSearch_Click);
            this.dgvSummary.AllowUserToAddRows = false;
            this.dgvSummary.AllowUserToDeleteRows = false;
            this.dgvSummary.ReadOnly = true;
            this.dgvSummary.Location = new System.Drawing.Point(12, 85);
            this.dgvSummary.Name = "dgvSummary";
            this.dgvSummary.RowTemplate.Height = 21;
            this.dgvSummary.Size = new System.Drawing.Size(776, 450);
            foreach (string header in COLUMN_HEADERS)
            {
                this.dgvSummary.Columns.Add(header, header);
                this.dgvSummary.Columns[header].Width = this.dgvSummary.Columns.Count <= 2 ? 120 : 40;
            }
            this.dgvSummary.Columns["集計日"].Width = 80;
            this.btnExit.Location = new System.Drawing.Point(681, 550);
            this.btnExit.Name = "btnExit";
            this.btnExit.Size = new System.Drawing.Size(107, 51);
            this.btnExit.Text = "終了";
            this.btnExit.Click += new System.EventHandler(this.btnExit_Click);
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.LightBlue;
            this.ClientSize = new System.Drawing.Size(800, 615);
            this.Controls.AddRange(new System.Windows.Forms.Control[] { this.LblTitle, this.lblPeriod, this.dtpStart, this.dtpEnd, this.chkNoSummary, this.btnSearch, this.dgvSummary, this.btnExit });
            this.DataBindings.Add(new System.Windows.Forms.Binding("Location", global::ProcessDirective.Properties.Settings.Default, "SummaryView", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.Font = new System.Drawing.Font("ＭＳ ゴシック", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Location = global::ProcessDirective.Properties.Settings.Default.SummaryView;
            this.MaximizeBox = false;
            this.Name = "SummaryForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "集計日一覧画面";
            this.Load += new System.EventHandler(this.SummaryForm_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.SummaryForm_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.dgvSummary)).EndInit();
            this.ResumeLayout(false);
        }
        #endregion

        #region [Control Events]
        /// <summary>
        /// フォームロード処理(集計日マスターの最新年度の期間で一覧する)
        /// </summary>
        private void SummaryForm_Load(object sender, EventArgs e)
        {
            try
            {
                // The revision is appended to the designer title, so the caption reads like
                // "集計日一覧画面 [Rev x]".
                this.Text = string.Format("{0} [Rev {1}]", this.Text, InitParam.VERSION);

                // A null start or end date in the summary-day master falls back to today.
                集計日マスターTableDataSetType suumaryDay = SuumaryDay.GetData();
                this.dtpStart.Value = suumaryDay.集計開始日 ?? DateTime.Today;
                this.dtpEnd.Value = suumaryDay.集計終了日 ?? DateTime.Today;
                this.setDataGrid();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
                // Close here still raises FormClosing, so the user is asked to confirm and can
                // keep the form open after a load error.
                this.Close();
            }
        }

        /// <summary>
        /// 表示ボタン押下処理
        /// </summary>
        private void btnSearch_Click(object sender, EventArgs e)
        {
            try
            {
                this.setDataGrid();
            }
            catch (Exception ex)
            {
                // A failed refresh only reports the error and leaves the form and any rows already
                // shown in place.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 終了ボタン押下処理
        /// </summary>
        private void btnExit_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// 閉じる前処理
        /// </summary>
        private void SummaryForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                string message = string.Format("{0}を終了しますか？", this.LblTitle.Text.Trim());
                // Button2 makes "No" the default, and answering No cancels the close.
                DialogResult result = MessageBox.Show(message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2);
                e.Cancel = result == DialogResult.No;
                if (!e.Cancel)
                {
                    // 設定情報保存
                    Properties.Settings.Default.Save();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }
        #endregion

        #region [Private Methods]
        /// <summary>
        /// 期間内(または集計日なし)の集計用指示書を一覧に設定する
        /// </summary>
        private void setDataGrid()
        {
            PrcDrctvCommon prcDrctvCmn = new PrcDrctvCommon();
            // Only the date parts of the pickers are passed, so the time of day never narrows the
            // period.
            List<業務マスターTableDataSetType> datas = OperationMaster.GetSummaryDatas(this.dtpStart.Value.Date, this.dtpEnd.Value.Date, this.chkNoSummary.Checked);

            // Rows are cleared first, so repeated searches replace the list rather than appending
            // to it.
            this.dgvSummary.Rows.Clear();
            foreach (業務マスターTableDataSetType rowData in datas)
            {
                // Values follow COLUMN_HEADERS order: 内製or外注 fills 内/外 and 区分３ fills その他. A サンプル
                // value of true shows ○, while false or null shows blank. A null 集計日 shows blank.
                this.dgvSummary.Rows.Add(rowData.指示書NO, rowData.JOBname, rowData.内製or外注,
                    rowData.区分３_3Dデザイン, rowData.区分３_3D機構設計, rowData.区分３_3Dvivid, rowData.区分３_3D, rowData.区分３_光造形,
                    rowData.区分３_注型, rowData.区分３_注型品, rowData.区分３_塗装, rowData.区分３_その他, rowData.区分３,
                    rowData.サンプル == true ? "○" : "", rowData.集計日.HasValue ? prcDrctvCmn.getWithoutTimeDate(rowData.集計日.Value) : "");
            }
        }
        #endregion
    }
}
