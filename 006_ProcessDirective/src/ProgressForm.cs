/*
 * Shows the in-progress work orders from 業務マスター in a grid, lets the user edit each row's work-end
 * and delivery-end dates, and writes those dates back. On load, the orders and a working-day
 * calendar are fetched once into the two list fields. setDataGrid then turns each order into a
 * row, ranks it A, B, C or E by how many working days remain before its last delivery date, and
 * colours it, and the grid is sorted by that rank. The two date columns are the only editable
 * ones; the validating handlers reject non-dates and turn an emptied mask into an empty string.
 * The register button issues one UPDATE per grid row, then, in its own transaction, stamps today
 * as the totals date on each order group whose members all have both end dates.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using Color = System.Drawing.Color;
using System.Reflection;
using System.Windows.Forms;

using CommonClassLib.Types.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals;
using CommonProcessLib.Process;
using CommonProcessLib;
using CommonProcessLib.CustomControl.DataGridViewMaskedTextBox;
using CommonClassLib.Db;
using CommonProcessLib.DirectDbAccess.process;
using CommonProcessLib.Types;


namespace ProcessDirective
{
    public class ProgressForm : Form
    {
        #region [Private Constants]
        /// <summary>
        /// Composite format that pads the year to four digits and the month and day to two, joined
        /// by slashes, so month 3 prints as 03.
        /// </summary>
        const string DATETIME_FORMAT = "{0:D4}/{1:D2}/{2:D2}";
        /// <summary>
        /// Length of the object array built per grid row in setDataGrid; it must equal the number
        /// of RowIndex entries (0 through 22) and the 23 columns added to dgvProgress, or Rows.Add
        /// would misplace values.
        /// </summary>
        const int ROW_NUM = 23;
        /// <summary>
        /// Rank letters written to the 重要 column; the grid is sorted ascending on that column, so A
        /// rows come first, then B, C and E.
        /// </summary>
        const string RANK_A = "A";
        const string RANK_B = "B";
        const string RANK_C = "C";
        const string RANK_E = "E";
        #endregion

        #region [VariableID]
        /// <summary>
        /// 明細行インデックス
        /// </summary>
        private enum RowIndex
        {
            /// <summary>
            /// Each value is the position of a column in the AddRange call in InitializeComponent,
            /// so reordering the columns there means renumbering this enum.
            /// </summary>
            重要 = 0,
            指示書NO = 1,
            得意先 = 2,
            JOBNAME = 3,
            納入日 = 4,
            納入方法 = 5,
            内外 = 6,
            作業終了日 = 7,
            納入終了日 = 8,
            DE = 9,
            MDE = 10,
            VI = 11,
            MD = 12,
            RP = 13,
            VM = 14,
            VC = 15,
            PA = 16,
            OT = 17,
            その他 = 18,
            担当 = 19,
            備考 = 20,
            SAMPLE = 21,
            集計日 =22,
        }
        #endregion

        #region [Controls]
        /// <summary>
        /// Holds components created with a container so Dispose can release them; nothing in
        /// InitializeComponent adds to it, so it may stay null.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Button btnRegist;
        private System.Windows.Forms.Button btnExit;
        private CommonControlsLib.Controls.CustomDataGridView dgvProgress;
        private System.Windows.Forms.Label LblTitle;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_rank;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvWrkDetailNo;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvMalker;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvJobName;
        private CommonProcessLib.CustomControl.DataGridViewMaskedTextBox.DataGridViewMaskedTextBoxColumn dgvDeliveryDay;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvHowToDelivery;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvInOut;
        private CommonProcessLib.CustomControl.DataGridViewMaskedTextBox.DataGridViewMaskedTextBoxColumn dgvWrkEndDay;
        private CommonProcessLib.CustomControl.DataGridViewMaskedTextBox.DataGridViewMaskedTextBoxColumn dgvDeliveryEndDay;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvDe;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvMde;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvVi;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvMd;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvRp;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvVm;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvVc;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvPa;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvOt;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvOther;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvPersonInCharge;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvOtherInfo;
        private System.Windows.Forms.DataGridViewCheckBoxColumn dgvSample;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvSummary;
        #endregion

        #region [Private Fields]
        /// <summary>
        /// 進行中情報
        /// </summary>
        List<業務マスターTableDataSetType> progressData =new List<業務マスターTableDataSetType>();

        /// <summary>
        /// カレンダー情報
        /// </summary>
        List<カレンダーTableDataSetType> calendarData = new List<カレンダーTableDataSetType>();
        #endregion






        #region [Public Methods]
        public ProgressForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// 使用中のリソースを解放する
        /// </summary>
        /// <param name="disposing"></param>
        protected override void Dispose(bool disposing)
        {
            // components is released only on an explicit Dispose, not from a finalizer, and only
            // when it was created.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds all controls and wires events. All columns are read-only except the two end-date
        /// columns, which use the 0000/00/00 mask. AllowUserToAddRows is false, so the grid has no
        /// blank new-row placeholder. The form's Location is bound to the ProgressView setting with
        /// OnPropertyChanged, so moving the form updates the setting that FormClosing saves.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ProgressForm));
            this.btnRegist = new System.Windows.Forms.Button();
            this.btnExit = new System.Windows.Forms.Button();
            this.dgvProgress = new CommonControlsLib.Controls.CustomDataGridView();
            this.LblTitle = new System.Windows.Forms.Label();
            this.clm_rank = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvWrkDetailNo = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvMalker = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvJobName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvDeliveryDay = new CommonProcessLib.CustomControl.DataGridViewMaskedTextBox.DataGridViewMaskedTextBoxColumn();
            this.dgvHowToDelivery = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvInOut = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvWrkEndDay = new CommonProcessLib.CustomControl.DataGridViewMaskedTextBox.DataGridViewMaskedTextBoxColumn();
            this.dgvDeliveryEndDay = new CommonProcessLib.CustomControl.DataGridViewMaskedTextBox.DataGridViewMaskedTextBoxColumn();
            this.dgvDe = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvMde = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvVi = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvMd = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvRp = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvVm = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvVc = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvPa = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvOt = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvOther = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvPersonInCharge = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvOtherInfo = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvSample = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.dgvSummary = new System.Windows.Forms.DataGridViewTextBoxColumn();
            ((System.ComponentModel.ISupportInitialize)(this.dgvProgress)).BeginInit();
            this.SuspendLayout();
            // 
            // btnRegist
            // 
            this.btnRegist.Location = new System.Drawing.Point(761, 662);
            this.btnRegist.Name = "btnRegist";
            this.btnRegist.Size = new System.Drawing.Size(107, 51);
            this.btnRegist.TabIndex = 1;
            this.btnRegist.Text = "登録";
            this.btnRegist.UseVisualStyleBackColor = true;
            this.btnRegist.Click += new System.EventHandler(this.btnRegist_Click);
            // 
            // btnExit
            // 
            this.btnExit.Location = new System.Drawing.Point(893, 662);
            this.btnExit.Name = "btnExit";
            this.btnExit.Size = new System.Drawing.Size(107, 51);
            this.btnExit.TabIndex = 5;
            this.btnExit.Text = "終了";
            this.btnExit.UseVisualStyleBackColor = true;
            this.btnExit.Click += new System.EventHandler(this.btnExit_Click);
            // 
            // dgvProgress
            // 
            this.dgvProgress.AllowUserToAddRows = false;
            this.dgvProgress.AllowUserToDeleteRows = false;
            this.dgvProgress.AllowUserToResizeRows = false;
            this.dgvProgress.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvProgress.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvProgress.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clm_rank,
            this.dgvWrkDetailNo,
            this.dgvMalker,
            this.dgvJobName,
            this.dgvDeliveryDay,
            this.dgvHowToDelivery,
            this.dgvInOut,
            this.dgvWrkEndDay,
            this.dgvDeliveryEndDay,
            this.dgvDe,
            this.dgvMde,
            this.dgvVi,
            this.dgvMd,
            this.dgvRp,
            this.dgvVm,
            this.dgvVc,
            this.dgvPa,
            this.dgvOt,
            this.dgvOther,
            this.dgvPersonInCharge,
            this.dgvOtherInfo,
            this.dgvSample,
            this.dgvSummary});
            this.dgvProgress.Location = new System.Drawing.Point(12, 53);
            this.dgvProgress.Name = "dgvProgress";
            this.dgvProgress.RowTemplate.Height = 21;
            this.dgvProgress.Size = new System.Drawing.Size(993, 584);
            this.dgvProgress.TabIndex = 6;
            this.dgvProgress.CellValidated += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvProgress_CellValidated);
            this.dgvProgress.CellValidating += new System.Windows.Forms.DataGridViewCellValidatingEventHandler(this.dgvProgress_CellValidating);
            // 
            // LblTitle
            // 
            this.LblTitle.BackColor = System.Drawing.Color.LightBlue;
            this.LblTitle.Font = new System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.LblTitle.ForeColor = System.Drawing.Color.White;
            this.LblTitle.Image = global::ProcessDirective.Properties.Resources.labelImage;
            this.LblTitle.Location = new System.Drawing.Point(0, 9);
            this.LblTitle.Name = "LblTitle";
            this.LblTitle.Size = new System.Drawing.Size(1014, 34);
            this.LblTitle.TabIndex = 7;
            this.LblTitle.Text = "　　進行中画面";
            this.LblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // clm_rank
            // 
            this.clm_rank.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.clm_rank.Frozen = true;
            this.clm_rank.HeaderText = "重要";
            this.clm_rank.Name = "clm_rank";
            this.clm_rank.ReadOnly = true;
            this.clm_rank.Width = 30;
            // 
            // dgvWrkDetailNo
            // 
            this.dgvWrkDetailNo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.dgvWrkDetailNo.Frozen = true;
            this.dgvWrkDetailNo.HeaderText = "指示書No";
            this.dgvWrkDetailNo.Name = "dgvWrkDetailNo";
            this.dgvWrkDetailNo.ReadOnly = true;
            this.dgvWrkDetailNo.Width = 61;
            // 
            // dgvMalker
            // 
            this.dgvMalker.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvMalker.HeaderText = "得意先";
            this.dgvMalker.Name = "dgvMalker";
            this.dgvMalker.ReadOnly = true;
            this.dgvMalker.Width = 170;
            // 
            // dgvJobName
            // 
            this.dgvJobName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvJobName.HeaderText = "JOBname";
            this.dgvJobName.Name = "dgvJobName";
            this.dgvJobName.ReadOnly = true;
            this.dgvJobName.Width = 170;
            // 
            // dgvDeliveryDay
            // 
            this.dgvDeliveryDay.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvDeliveryDay.HeaderText = "納入日";
            this.dgvDeliveryDay.Mask = "";
            this.dgvDeliveryDay.Name = "dgvDeliveryDay";
            this.dgvDeliveryDay.ReadOnly = true;
            this.dgvDeliveryDay.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvDeliveryDay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic;
            this.dgvDeliveryDay.Width = 80;
            // 
            // dgvHowToDelivery
            // 
            this.dgvHowToDelivery.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvHowToDelivery.HeaderText = "納入方法";
            this.dgvHowToDelivery.Name = "dgvHowToDelivery";
            this.dgvHowToDelivery.ReadOnly = true;
            this.dgvHowToDelivery.Width = 80;
            // 
            // dgvInOut
            // 
            this.dgvInOut.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvInOut.HeaderText = "内/外";
            this.dgvInOut.Name = "dgvInOut";
            this.dgvInOut.ReadOnly = true;
            this.dgvInOut.Width = 30;
            // 
            // dgvWrkEndDay
            // 
            this.dgvWrkEndDay.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.dgvWrkEndDay.HeaderText = "作業終了日";
            this.dgvWrkEndDay.Mask = "0000/00/00";
            this.dgvWrkEndDay.Name = "dgvWrkEndDay";
            this.dgvWrkEndDay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic;
            this.dgvWrkEndDay.Width = 61;
            // 
            // dgvDeliveryEndDay
            // 
            this.dgvDeliveryEndDay.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvDeliveryEndDay.HeaderText = "納入終了日";
            this.dgvDeliveryEndDay.Mask = "0000/00/00";
            this.dgvDeliveryEndDay.Name = "dgvDeliveryEndDay";
            this.dgvDeliveryEndDay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic;
            this.dgvDeliveryEndDay.Width = 70;
            // 
            // dgvDe
            // 
            this.dgvDe.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvDe.HeaderText = "De";
            this.dgvDe.Name = "dgvDe";
            this.dgvDe.ReadOnly = true;
            this.dgvDe.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dgvDe.Width = 20;
            // 
            // dgvMde
            // 
            this.dgvMde.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvMde.HeaderText = "mDe";
            this.dgvMde.Name = "dgvMde";
            this.dgvMde.ReadOnly = true;
            this.dgvMde.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dgvMde.Width = 20;
            // 
            // dgvVi
            // 
            this.dgvVi.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvVi.HeaderText = "Vi";
            this.dgvVi.Name = "dgvVi";
            this.dgvVi.ReadOnly = true;
            this.dgvVi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dgvVi.Width = 20;
            // 
            // dgvMd
            // 
            this.dgvMd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvMd.HeaderText = "Md";
            this.dgvMd.Name = "dgvMd";
            this.dgvMd.ReadOnly = true;
            this.dgvMd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dgvMd.Width = 20;
            // 
            // dgvRp
            // 
            this.dgvRp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvRp.HeaderText = "Rp";
            this.dgvRp.Name = "dgvRp";
            this.dgvRp.ReadOnly = true;
            this.dgvRp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dgvRp.Width = 20;
            // 
            // dgvVm
            // 
            this.dgvVm.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvVm.HeaderText = "Vm";
            this.dgvVm.Name = "dgvVm";
            this.dgvVm.ReadOnly = true;
            this.dgvVm.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dgvVm.Width = 20;
            // 
            // dgvVc
            // 
            this.dgvVc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvVc.HeaderText = "Vc";
            this.dgvVc.Name = "dgvVc";
            this.dgvVc.ReadOnly = true;
            this.dgvVc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dgvVc.Width = 28;
            // 
            // dgvPa
            // 
            this.dgvPa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvPa.HeaderText = "Pa";
            this.dgvPa.Name = "dgvPa";
            this.dgvPa.ReadOnly = true;
            this.dgvPa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dgvPa.Width = 28;
            // 
            // dgvOt
            // 
            this.dgvOt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvOt.HeaderText = "Ot";
            this.dgvOt.Name = "dgvOt";
            this.dgvOt.ReadOnly = true;
            this.dgvOt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dgvOt.Width = 28;
            // 
            // dgvOther
            // 
            this.dgvOther.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvOther.HeaderText = "その他";
            this.dgvOther.Name = "dgvOther";
            this.dgvOther.ReadOnly = true;
            // 
            // dgvPersonInCharge
            // 
            this.dgvPersonInCharge.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvPersonInCharge.HeaderText = "担当";
            this.dgvPersonInCharge.Name = "dgvPersonInCharge";
            this.dgvPersonInCharge.ReadOnly = true;
            // 
            // dgvOtherInfo
            // 
            this.dgvOtherInfo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvOtherInfo.HeaderText = "備考";
            this.dgvOtherInfo.Name = "dgvOtherInfo";
            this.dgvOtherInfo.ReadOnly = true;
            // 
            // dgvSample
            // 
            this.dgvSample.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvSample.HeaderText = "サンプル";
            this.dgvSample.Name = "dgvSample";
            this.dgvSample.ReadOnly = true;
            this.dgvSample.Width = 20;
            // 
            // dgvSummary
            // 
            this.dgvSummary.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvSummary.HeaderText = "集計日";
            this.dgvSummary.Name = "dgvSummary";
            this.dgvSummary.ReadOnly = true;
            this.dgvSummary.Width = 5;
            // 
            // ProgressForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.LightBlue;
            this.ClientSize = new System.Drawing.Size(1016, 734);
            this.Controls.Add(this.LblTitle);
            this.Controls.Add(this.dgvProgress);
            this.Controls.Add(this.btnExit);
            this.Controls.Add(this.btnRegist);
            this.DataBindings.Add(new System.Windows.Forms.Binding("Location", global::ProcessDirective.Properties.Settings.Default, "ProgressView", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.Font = new System.Drawing.Font("ＭＳ ゴシック", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.ForeColor = System.Drawing.Color.Black;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Location = global::ProcessDirective.Properties.Settings.Default.ProgressView;
            this.MaximizeBox = false;
            this.Name = "ProgressForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "進行中画面";
            this.Load += new System.EventHandler(this.ProgressForm_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ProgressForm_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.dgvProgress)).EndInit();
            this.ResumeLayout(false);
        }
        #endregion

        #region [Control Events]
        /// <summary>
        /// フォームロード処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ProgressForm_Load(object sender, EventArgs e)
        {
            try
            {
                // Appends the version to the caption, for example "進行中画面 [Rev x]".
                this.Text = string.Format("{0} [Rev {1}]", this.Text, InitParam.VERSION);

                // Lets the form scroll if the client area is smaller than the fixed layout,
                // starting at the top-left.
                this.AutoScroll = true;
                this.AutoScrollPosition = new Point(0, 0);


                // 進行中情報取得
                progressData = OperationMaster.GetProgresDatas();

                // カレンダー情報(稼働日)
                calendarData = Calendar.GetBeforAfterDaysHolidayExcept(DateTime.Now.Date, 1);

                // チラツキ防止対応
                Type type = typeof(DataGridView);
                // DoubleBuffered is a protected property of Control, so it has to be reached
                // through reflection to turn on double buffering for the grid's painting.
                PropertyInfo prop = type.GetProperty("DoubleBuffered", BindingFlags.NonPublic | BindingFlags.Instance);
                prop.SetValue(dgvProgress, true, null);

                // グリッドにデータ設定処理
                this.setDataGrid(progressData);
                // Sorting by the rank column runs only after every row has its rank, so
                // setDataGrid can treat the last row as the row it just added.
                this.dgvProgress.Sort(this.dgvProgress.Columns[(int)RowIndex.重要], ListSortDirection.Ascending);
            }
            catch (Exception ex)
            {
                // Close here still raises FormClosing, so the user is asked to confirm closing
                // even after a load error.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
                this.Close();
            }
        }

        /// <summary>
        /// 閉じる前処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ProgressForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                // Trim drops the full-width spaces that pad the title label.
                string message = string.Format("{0}を終了しますか？", this.LblTitle.Text.Trim());
                // Button2 (No) is the default button, so pressing Enter cancels the close.
                DialogResult result = MessageBox.Show(message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2);

                // Any other answer closes the form and saves settings, which include the bound
                // window location.
                if (result == System.Windows.Forms.DialogResult.No)
                {
                    // Cancelする
                    e.Cancel = true;
                }
                else
                {
                    // そのまま閉じる
                    e.Cancel = false;

                    // 設定情報保存
                    ProcessDirective.Properties.Settings.Default.Save();
                }
            }
            catch (Exception ex)
            {
                // An error while saving is only reported, and e.Cancel stays as already set.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 登録ボタン押下処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRegist_Click(object sender, EventArgs e)
        {
            // Declared outside the try so the catch block can roll back if the connection was
            // created.
            DBAccess dbAccess = null;
            try
            {

                string wrkDetailNo = "";
                string message;

                // RowCount件ない場合は処理を抜ける
                if (this.dgvProgress.RowCount == 0)
                {
                    // With AllowUserToAddRows false, an empty order list gives zero rows and
                    // nothing is written.
                    message = string.Format("登録対象のデータが存在しません");
                    MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1);
                    return;
                }

                // 集計用指示書Noのリスト
                List<string> targetWrkNos = new List<string>();

                // ループ
                for (int Row = 0; Row < this.dgvProgress.RowCount; Row++)
                {
                    // These two prefixes become the SET clause; each ends up as either "= NULL" or
                    // a quoted date literal.
                    string workEndSet = string.Empty;
                    string deliveryEndSet = string.Empty;
                    string workEndSetStr = "作業終了日 = ";
                    string deliveryEndSetStr = "納入終了日 = ";

                    // 指示書番号
                    wrkDetailNo = "";
                    // Cell values are read back as strings because setDataGrid stores the order
                    // number and both dates as strings.
                    wrkDetailNo = (string)this.dgvProgress.Rows[Row].Cells[(int)RowIndex.指示書NO].Value;

                    // 作業終了日
                    workEndSet = (string)this.dgvProgress.Rows[Row].Cells[(int)RowIndex.作業終了日].Value;

                    // An empty cell, whether it was loaded without a date or cleared through the
                    // mask, clears the stored date by writing NULL.
                    if (workEndSet == "")
                    {
                        workEndSetStr += "NULL";
                    }
                    else
                    {
                        // 画面とサーバの時を考慮し、時分秒を設定する
                        workEndSetStr = workEndSetStr + "'" + escapeSqlLiteral(workEndSet) + " 00:00:00'";
                    }

                    // 納入終了日
                    deliveryEndSet = (string)this.dgvProgress.Rows[Row].Cells[(int)RowIndex.納入終了日].Value;

                    if (deliveryEndSet == "")
                    {
                        // Same rule as the work-end date: an empty cell writes NULL.
                        deliveryEndSetStr += "NULL";
                    }
                    else
                    {
                        // 画面とサーバの時を考慮し、時分秒を設定する
                        deliveryEndSetStr = deliveryEndSetStr + "'" + escapeSqlLiteral(deliveryEndSet) + " 00:00:00'";
                    }

                    // 集計日セット用のリストに格納する
                    if (!string.IsNullOrEmpty(workEndSet) && !string.IsNullOrEmpty(deliveryEndSet)
                        && string.IsNullOrEmpty((string)this.dgvProgress.Rows[Row].Cells[(int)RowIndex.集計日].Value))
                    {
                        targetWrkNos.Add(wrkDetailNo);
                    }

                    // Each row's UPDATE goes through its own DbAccesser, before dbAccess opens its
                    // transaction, so the Rollback in the catch block does not cover these
                    // updates.
                    DbAccesser dba = new DbAccesser();
                    // Every row is written, including rows the user did not touch, so the
                    // statement count equals the grid's row count.
                    string Sql = "UPDATE 業務マスター SET " +
                                workEndSetStr + "," + deliveryEndSetStr +
                                " WHERE 指示書no = '" + escapeSqlLiteral(wrkDetailNo) + "'";

                    dba.UpdateData(Sql);
                }


                // 集計日更新
                dbAccess = new DBAccess(InitParam);
                // Connect and Transaction must run before any Select or Update on dbAccess, and
                // Commit closes the unit of work.
                dbAccess.Connect();
                dbAccess.Transaction();

                // The list can hold several orders from the same group, in which case that group
                // is checked and stamped once for each of them.
                foreach (string targetWrkDetailNo in targetWrkNos)
                {
                    string orderDay = string.Empty;
                    string insDate = string.Empty;

                    // 指示書NO取得処理
                    DataRowCollection accRow = dbAccess.Select業務マスターFor指示書no(targetWrkDetailNo);
                    // An order number that matches no row is skipped.
                    if (accRow.Count != 0)
                    {
                        DataRow row = accRow[0];
                        // The lookup is replaced by every row that shares the order's 集計用指示書no, so
                        // the check below covers the whole group.
                        accRow = dbAccess.Select業務マスターFor集計用指示書no(row["集計用指示書no"].ToString());

                        // It stays false for an empty group, and the first member missing either
                        // end date also sets it false and ends the loop.
                        bool chechData = false;
                        foreach (DataRow itemRow in accRow)
                        {
                            string workEndDay = itemRow["作業終了日"].ToString();
                            string deliveryEndDay = itemRow["納入終了日"].ToString();

                            // The dates are read from the database, so the UPDATEs issued above
                            // are included in this check.
                            if (string.IsNullOrEmpty(workEndDay) || string.IsNullOrEmpty(deliveryEndDay))
                            {
                                chechData = false;
                                break;
                            }
                            else
                            {
                                chechData = true;
                            }
                        }

                        if (chechData)
                        {
                            // Any member of the group carries the same 集計用指示書no, so the first one
                            // is used as the key for the update.
                            DataRow summarisationRow = accRow[0];
                            // The totals date is today's date; orders already showing a totals
                            // date are not queued, so an earlier date is kept.
                            dbAccess.UpDatet業務マスターFor集計日(summarisationRow["集計用指示書no"].ToString(), DateTime.Now.Date);
                        }
                    }
                }
                // Only the totals-date updates are committed here; the per-row date updates were
                // already issued.
                dbAccess.Commit();
                #region 完了メッセージ
                message = string.Format("データ登録が完了しました");
                MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1);
                #endregion
            }
            catch (Exception ex)
            {
                // dbAccess is null when the failure happened in the row loop, before the
                // connection was created, so there is nothing to roll back.
                if (dbAccess != null)
                {
                    dbAccess.Rollback();
                }
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 終了ボタン押下処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnExit_Click(object sender, EventArgs e)
        {
            try
            {
                // Close raises FormClosing, which asks for confirmation and may cancel.
                this.Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// データグリッドビュー セル検証中処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void dgvProgress_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            // 作業終了日、納品終了日の列のみ処理する
            if (e.ColumnIndex == (int)RowIndex.作業終了日 ||
                e.ColumnIndex == (int)RowIndex.納入終了日)
            {
                // Runs only for the two editable date columns; other columns are read-only and
                // never reach this check.
                PrcDrctvCommon dbAccess = new PrcDrctvCommon();
                // 日付でない場合はキャンセルする
                if (!dbAccess.checkDateTime(e.FormattedValue.ToString()))
                {
                    // Cancelling keeps the edit open in the cell until a value passes
                    // checkDateTime.
                    e.Cancel = true;
                }

                // 削除地点
                if (e.FormattedValue.ToString().Equals("    /  /"))
                {
                    // A mask with no digits formats as "    /  /"; this stores an empty string
                    // instead, and runs whether or not Cancel was set above.
                    this.dgvProgress.Rows[e.RowIndex].Cells[e.ColumnIndex].Value = string.Empty;
                }
            }
        }

        /// <summary>
        /// データグリッドビュー セル検証完了
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void dgvProgress_CellValidated(object sender, DataGridViewCellEventArgs e)
        {
            // 作業終了日、納品終了日の列のみ処理する
            if (e.ColumnIndex == (int)RowIndex.作業終了日 ||
                e.ColumnIndex == (int)RowIndex.納入終了日)
            {
                // 検証後の入力値を「見た目」値に戻す
                if (this.dgvProgress.Rows[e.RowIndex].Cells[e.ColumnIndex].Value.ToString().Equals("    /  /"))
                {
                    // Applies the same empty-mask rule to the committed value, so btnRegist sees
                    // "" and writes NULL.
                    this.dgvProgress.Rows[e.RowIndex].Cells[e.ColumnIndex].Value = string.Empty;
                }
            }
        }
        #endregion

        #region [Private Methods]
        /// <summary>
        /// SQL文字列リテラル用にシングルクォートをエスケープする
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        private static string escapeSqlLiteral(string value)
        {
            // Doubles each single quote so the value stays inside its quoted SQL literal, for
            // example ab'c becomes ab''c; null passes through as null.
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// データグリッド設定
        /// </summary>
        /// <param name="datas"></param>
        private void setDataGrid(List<業務マスターTableDataSetType> datas)
        {
            // crnt, leaveDays and the two colours are shared across rows; colours are reset only
            // for rows that have a last delivery date.
            PrcDrctvCommon prcDrctvCmn = new PrcDrctvCommon();
            int crnt = 0;
            int leaveDays = 0;
            Color bkColor = Color.White;
            Color forColor = Color.Black;

            foreach (業務マスターTableDataSetType rowData in datas)
            {
                // A missing person-in-charge ID and a missing customer ID are both passed as 0 to
                // the lookup.
                int psnInCharge = 0;  // 担当者ID
                if (rowData.担当者ID.HasValue)
                {
                    psnInCharge = rowData.担当者ID.Value;
                }
                ClientPersonInChargeData psnInChargeData = CommonProcessLib.Process.ClientPersonInCharge.GetCIPDatas(rowData.顧客ID.GetValueOrDefault(), psnInCharge);

                // データ設定
                object[] rowObjects = new object[ROW_NUM];

                // Slot 0 (重要) is left null here and filled with the rank after the row is added.
                rowObjects[(int)RowIndex.指示書NO] = rowData.指示書NO;
                // The customer cell stays null when there is no customer ID or no customer record
                // for it.
                if (rowData.顧客ID.HasValue)
                {
                    var clientData = CommonProcessLib.Process.Client.GetData(rowData.顧客ID.Value);
                    顧客マスターTableDataSetType 顧客 = clientData.Get顧客();
                    if (顧客 != null)
                    {
                        rowObjects[(int)RowIndex.得意先] = 顧客.会社名;
                    }
                }

                rowObjects[(int)RowIndex.JOBNAME] = rowData.JOBname;
                string lastDeliveryDayStr = "";
                if (rowData.最終納入日.HasValue)
                {
                    lastDeliveryDayStr = prcDrctvCmn.getWithoutTimeDate(rowData.最終納入日.Value);
                }
                rowObjects[(int)RowIndex.納入日] = lastDeliveryDayStr;
                rowObjects[(int)RowIndex.納入方法] = rowData.納入方法;
                rowObjects[(int)RowIndex.内外] = rowData.内製or外注;

                // De
                rowObjects[(int)RowIndex.DE] = rowData.区分３_3Dデザイン;
                //Mde
                rowObjects[(int)RowIndex.MDE] = rowData.区分３_3D機構設計;
                //Vi
                rowObjects[(int)RowIndex.VI] = rowData.区分３_3Dvivid;
                // Md
                rowObjects[(int)RowIndex.MD] = rowData.区分３_3D;
                //Rp
                rowObjects[(int)RowIndex.RP] = rowData.区分３_光造形;
                // Vm
                rowObjects[(int)RowIndex.VM] = rowData.区分３_注型;
                // Vc
                rowObjects[(int)RowIndex.VC] = rowData.区分３_注型品;
                // Pa
                rowObjects[(int)RowIndex.PA] = rowData.区分３_塗装;
                // Ot
                rowObjects[(int)RowIndex.OT] = rowData.区分３_その他;
                // その他
                rowObjects[(int)RowIndex.その他] = rowData.区分３;

                string ClientData = "";
                // An empty name is shown when the lookup finds no contact person.
                if (psnInChargeData.Get顧客担当者() != null)
                {
                    ClientData = psnInChargeData.Get顧客担当者().氏名;
                }
                rowObjects[(int)RowIndex.担当] = ClientData;
                rowObjects[(int)RowIndex.備考] = rowData.備考;
                rowObjects[(int)RowIndex.SAMPLE] = rowData.サンプル;

                // 集計日
                string summarizationDate = "";
                if (rowData.集計日.HasValue)
                {
                    summarizationDate = prcDrctvCmn.getWithoutTimeDate(rowData.集計日.Value);
                }
                rowObjects[(int)RowIndex.集計日] = summarizationDate;

                // 作業終了日
                string workEndSetStr = "";
                if (rowData.作業終了日.HasValue)
                {
                    workEndSetStr = prcDrctvCmn.getWithoutTimeDate(rowData.作業終了日.Value);
                }
                rowObjects[(int)RowIndex.作業終了日] = workEndSetStr;

                // 納入終了日
                string deliveryEndSetStr = "";
                if (rowData.納入終了日.HasValue)
                {
                    deliveryEndSetStr = prcDrctvCmn.getWithoutTimeDate(rowData.納入終了日.Value);
                }
                rowObjects[(int)RowIndex.納入終了日] = deliveryEndSetStr;

                // 行＆データを設定する
                this.dgvProgress.Rows.Add(rowObjects);

                // 背景、フォントカラーを設定する
                //ランクの初期化
                string rank = String.Empty;
                // The grid has no placeholder row and is not sorted until loading finishes, so the
                // last row is always the one just added.
                crnt = dgvProgress.RowCount - 1;
                if (rowData.最終納入日.HasValue)
                {
                    // The date's string form from getWithoutTimeDate is parsed back into a
                    // DateTime and compared against the loaded working-day calendar to get the
                    // remaining working days.
                    leaveDays = CommonConstantClass.GetBusinessdayLeave(calendarData, DateTime.Parse(prcDrctvCmn.getWithoutTimeDate(rowData.最終納入日.Value)));

                    bkColor = Color.White;
                    forColor = Color.Black;

                    //条件①納入日が１ヶ月以上先の場合は「E」
                    if (rowData.最終納入日 > DateTime.Now.AddMonths(1))
                    {
                        rank = RANK_E;
                    }
                    else
                    {
                        //条件②納入方法に「発送」が含まれない場合は、400通常IF対象外として設定
                        if (string.IsNullOrEmpty(rowData.納入方法) || rowData.納入方法.IndexOf("発送") == -1) 
                        {
                            if (leaveDays < 0)
                            {
                                bkColor = System.Drawing.Color.Red;
                                forColor = System.Drawing.Color.White;
                                rank = RANK_A;
                            }
                            else if (leaveDays == 0)
                            {
                                forColor = System.Drawing.Color.Red;
                                rank = RANK_B;
                            }
                        
                            else if (leaveDays == 1)
                            {
                                forColor = Color.Orange;
                                rank = RANK_C;
                            }
                            else
                            {
                                rank = RANK_E;
                            }
                        }
                        else
                        {
                            // Orders shipped by 発送 get one extra day of warning: 0 or fewer days
                            // is A, 1 is B, 2 is C, and 3 or more is E. For example, 1 remaining
                            // working day ranks B here but C for the other methods.
                            if (leaveDays <= 0)
                            {
                                bkColor = System.Drawing.Color.Red;
                                forColor = System.Drawing.Color.White;
                                rank = RANK_A;
                            }
                            else if (leaveDays == 1)
                            {
                                forColor = Color.Red;
                                rank = RANK_B;
                            }
                            else if (leaveDays == 2)
                            {
                                forColor = Color.Orange;
                                rank = RANK_C;
                            }
                            else
                            {
                                rank = RANK_E;
                            }
                        }
                        // The row colours are set only in this branch, so rows more than a month
                        // out and rows without a delivery date are left with default styling.
                        dgvProgress.Rows[crnt].DefaultCellStyle.BackColor = bkColor;
                        dgvProgress.Rows[crnt].DefaultCellStyle.ForeColor = forColor;
                    }
                }
                else
                {
                    // An order with no last delivery date cannot be ranked by days, so it is
                    // placed with the lowest priority.
                    rank = RANK_E;
                }
                // Every row leaves with a rank, so the ascending sort in ProgressForm_Load groups
                // all rows as A, B, C, then E.
                dgvProgress.Rows[crnt].Cells[(int)RowIndex.重要].Value = rank;

            }
        }
        #endregion
    }
}
