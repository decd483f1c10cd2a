/*
 * Registers a summary directive, a 業務マスター record whose 集計用指示書NO and 集計用業務ID point to itself, and
 * links other directive numbers to it. 参照 loads an existing summary into the job name, the one-row
 * count grid and the children box. 登録 checks the 7-character number and that each child exists
 * before calling entryData. entryData rewrites the summary record and relinks the children inside
 * one PostgreSQL transaction. Grid columns 0–8 map by index to COUNT_FIELDS through reflection,
 * followed by the other, in/out and sample columns at fixed indexes. Closing confirms and then
 * saves settings.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;

using static CommonClassLib.Globals;
using static CommonClassLib.Globals.Accessor.Db;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using CommonClassLib.Db;
using CommonClassLib.Types.Db;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonProcessLib.DirectDbAccess.process;
using CommonProcessLib.Process;
using CommonProcessLib.Types;

namespace ProcessDirective
{
    /// <summary>
    /// 受注数・原価集計用登録画面(集計用指示書と、それに集計する指示書を登録する)
    /// </summary>
    public class SummaryRegisterForm : Form
    {
        #region [Private Constants]
        /// <summary>
        /// 件数の列見出し(ProgressFormと同じ表記)と業務マスターの項目
        /// </summary>
        private static readonly string[] COUNT_HEADERS = { "De", "Mde", "Vi", "Md", "Rp", "Vm", "Vc", "Pa", "Ot" };
        /// <summary>
        /// Index i here must match COUNT_HEADERS[i] and grid column i. Each name is resolved with
        /// GetField, so it must equal a public field name of 業務マスターTableDataSetType exactly;
        /// otherwise GetField returns null and the copy throws.
        /// </summary>
        private static readonly string[] COUNT_FIELDS = { "区分３_3Dデザイン", "区分３_3D機構設計", "区分３_3Dvivid", "区分３_3D", "区分３_光造形", "区分３_注型", "区分３_注型品", "区分３_塗装", "区分３_その他" };
        /// <summary>
        /// 件数の後の列(その他=区分３, 内/外=内製or外注, サンプル)
        /// </summary>
        private const int COL_OTHER = 9;
        /// <summary>
        /// The grid is built as the nine count headers, then その他 and 内/外, then the サンプル checkbox,
        /// which puts them at indexes 9, 10 and 11.
        /// </summary>
        private const int COL_INOUT = 10;
        private const int COL_SAMPLE = 11;
        #endregion

        #region [Controls]
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Label LblTitle;
        private System.Windows.Forms.Label lblSummaryNo;
        private System.Windows.Forms.TextBox txtSummaryNo;
        private System.Windows.Forms.Button btnSearch;
        private System.Windows.Forms.Label lblJobName;
        private System.Windows.Forms.TextBox txtJobName;
        private System.Windows.Forms.Label lblChildren;
        private System.Windows.Forms.TextBox txtChildren;
        private CommonControlsLib.Controls.CustomDataGridView dgvCount;
        private System.Windows.Forms.Button btnRegist;
        private System.Windows.Forms.Button btnExit;
        #endregion

        #region [Public Methods]
        public SummaryRegisterForm()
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
        /// The grid gets no rows here; Load adds the single row that search and register read as
        /// Rows[0]. MaxLength 7 on the summary number matches the length check in btnRegist_Click.
        /// </summary>
        private void InitializeComponent()
        {
            this.LblTitle = new System.Windows.Forms.Label();
            this.lblSummaryNo = new System.Windows.Forms.Label();
            this.txtSummaryNo = new System.Windows.Forms.TextBox();
            this.btnSearch = new System.Windows.Forms.Button();
            this.lblJobName = new System.Windows.Forms.Label();
            this.txtJobName = new System.Windows.Forms.TextBox();
            this.lblChildren = new System.Windows.Forms.Label();
            this.txtChildren = new System.Windows.Forms.TextBox();
            this.dgvCount = new CommonControlsLib.Controls.CustomDataGridView();
            this.btnRegist = new System.Windows.Forms.Button();
            this.btnExit = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.dgvCount)).BeginInit();
            this.SuspendLayout();
            this.LblTitle.BackColor = System.Drawing.Color.LightBlue;
            this.LblTitle.Font = new System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.LblTitle.ForeColor = System.Drawing.Color.White;
            this.LblTitle.Image = global::ProcessDirective.Properties.Resources.labelImage;
            this.LblTitle.Location = new System.Drawing.Point(0, 9);
            this.LblTitle.Name = "LblTitle";
            this.LblTitle.Size = new System.Drawing.Size(700, 34);
            this.LblTitle.Text = "　　受注数・原価集計用登録";
            this.LblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblSummaryNo.Location = new System.Drawing.Point(12, 58);
            this.lblSummaryNo.Size = new System.Drawing.Size(100, 19);
            this.lblSummaryNo.Text = "集計用指示書No";
            this.txtSummaryNo.Location = new System.Drawing.Point(118, 55);
            this.txtSummaryNo.MaxLength = 7;
            this.txtSummaryNo.Name = "txtSummaryNo";
            this.txtSummaryNo.Size = new System.Drawing.Size(90, 19);
            this.btnSearch.Location = new System.Drawing.Point(214, 52);
            this.btnSearch.Name = "btnSearch";
            this.btnSearch.Size = new System.Drawing.Size(60, 25);
            this.btnSearch.Text = "参照";
            this.btnSearch.Click += new System.EventHandler(this.btnSearch_Click);
            this.lblJobName.Location = new System.Drawing.Point(12, 88);
            this.lblJobName.Size = new System.Drawing.Size(100, 19);
            this.lblJobName.Text = "JOBname";
            this.txtJobName.Location = new System.Drawing.Point(118, 85);
            this.txtJobName.Name = "txtJobName";
            this.txtJobName.Size = new System.Drawing.Size(300, 19);
            this.lblChildren.Location = new System.Drawing.Point(12, 118);
            this.lblChildren.Size = new System.Drawing.Size(100, 36);
            this.lblChildren.Text = "集計する指示書No(1行に1件)";
            this.txtChildren.Location = new System.Drawing.Point(118, 115);
            this.txtChildren.Multiline = true;
            this.txtChildren.Name = "txtChildren";
            this.txtChildren.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtChildren.Size = new System.Drawing.Size(150, 150);
            this.dgvCount.AllowUserToAddRows = false;
            this.dgvCount.AllowUserToDeleteRows = false;
            this.dgvCount.Location = new System.Drawing.Point(12, 280);
            this.dgvCount.Name = "dgvCount";
            this.dgvCount.RowHeadersVisible = false;
            this.dgvCount.Size = new System.Drawing.Size(676, 50);
            foreach (string header in COUNT_HEADERS.Concat(new string[] { "その他", "内/外" }))
            {
                this.dgvCount.Columns.Add(header, header);
            }
            this.dgvCount.Columns.Add(new System.Windows.Forms.DataGridViewCheckBoxColumn() { Name = "サンプル", HeaderText = "サンプル" });
            foreach (System.Windows.Forms.DataGridViewColumn column in this.dgvCount.Columns)
            {
                column.Width = 55;
            }
            this.dgvCount.CellValidating += new System.Windows.Forms.DataGridViewCellValidatingEventHandler(this.dgvCount_CellValidating);
            this.btnRegist.Location = new System.Drawing.Point(450, 345);
            this.btnRegist.Name = "btnRegist";
            this.btnRegist.Size = new System.Drawing.Size(107, 51);
            this.btnRegist.Text = "登録";
            this.btnRegist.Click += new System.EventHandler(this.btnRegist_Click);
            this.btnExit.Location = new System.Drawing.Point(581, 345);
            this.btnExit.Name = "btnExit";
            this.btnExit.Size = new System.Drawing.Size(107, 51);
            this.btnExit.Text = "終了";
            this.btnExit.Click += new System.EventHandler(this.btnExit_Click);
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.LightBlue;
            this.ClientSize = new System.Drawing.Size(700, 410);
            this.Controls.AddRange(new System.Windows.Forms.Control[] { this.LblTitle, this.lblSummaryNo, this.txtSummaryNo, this.btnSearch, this.lblJobName, this.txtJobName,
                this.lblChildren, this.txtChildren, this.dgvCount, this.btnRegist, this.btnExit });
            this.DataBindings.Add(new System.Windows.Forms.Binding("Location", global::ProcessDirective.Properties.Settings.Default, "SummaryRegisterView", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.Font = new System.Drawing.Font("ＭＳ ゴシック", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Location = global::ProcessDirective.Properties.Settings.Default.SummaryRegisterView;
            this.MaximizeBox = false;
            this.Name = "SummaryRegisterForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "受注数・原価集計用登録画面";
            this.Load += new System.EventHandler(this.SummaryRegisterForm_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.SummaryRegisterForm_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.dgvCount)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion

        #region [Control Events]
        /// <summary>
        /// フォームロード処理
        /// </summary>
        private void SummaryRegisterForm_Load(object sender, EventArgs e)
        {
            this.Text = string.Format("{0} [Rev {1}]", this.Text, InitParam.VERSION);
            // Without this row, Rows[0] in btnSearch_Click and entryData would throw.
            this.dgvCount.Rows.Add();
        }

        /// <summary>
        /// 参照ボタン押下処理(登録済みの集計用指示書と集計する指示書を表示する)
        /// </summary>
        private void btnSearch_Click(object sender, EventArgs e)
        {
            DBAccess dbAccess = null;
            try
            {
                業務マスターTableDataSetType summary = BusinessDataInfo.GetData(this.txtSummaryNo.Text);
                // A null 指示書NO on the returned record means no matching record exists, and the
                // form is left unchanged.
                if (summary.指示書NO == null)
                {
                    this.showMessage(string.Format("集計用指示書No[{0}]は登録されていません。", this.txtSummaryNo.Text));
                    return;
                }
                this.txtJobName.Text = summary.JOBname;
                DataGridViewRow row = this.dgvCount.Rows[0];
                for (int col = 0; col < COUNT_FIELDS.Length; col++)
                {
                    // Each count field is copied by reflection into the grid column with the same
                    // index.
                    row.Cells[col].Value = typeof(業務マスターTableDataSetType).GetField(COUNT_FIELDS[col]).GetValue(summary);
                }
                row.Cells[COL_OTHER].Value = summary.区分３;
                row.Cells[COL_INOUT].Value = summary.内製or外注;
                // `== true` turns a null or false サンプル into an unchecked box.
                row.Cells[COL_SAMPLE].Value = summary.サンプル == true;

                dbAccess = new DBAccess(InitParam);
                dbAccess.Connect();
                // The summary's own number is dropped from the rows returned for it, because the
                // summary links to itself. The rest are sorted ascending, one per line.
                this.txtChildren.Lines = dbAccess.Select業務マスターFor集計用指示書no(summary.指示書NO).Cast<DataRow>()
                    .Select(child => child["指示書no"].ToString()).Where(no => no != summary.指示書NO).OrderBy(no => no).ToArray();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
            finally
            {
                // dbAccess stays null if the failure happened before it was created, so Disconnect
                // runs only for a connection that was made.
                if (dbAccess != null)
                {
                    dbAccess.Disconnect();
                }
            }
        }

        /// <summary>
        /// 登録ボタン押下処理
        /// </summary>
        private void btnRegist_Click(object sender, EventArgs e)
        {
            try
            {
                string summaryNo = this.txtSummaryNo.Text.Trim();
                // Lines are trimmed, blanks and the summary number are dropped, and duplicates are
                // removed. For example, lines " 0012345", "", "0012345", "9999999" with summary
                // "9999999" give ["0012345"].
                List<string> children = this.txtChildren.Lines.Select(no => no.Trim()).Where(no => no != "" && no != summaryNo).Distinct().ToList();
                // 集計日一覧は7桁の指示書Noを集計用として一覧する
                if (summaryNo.Length != 7)
                {
                    this.showMessage("集計用指示書No(7桁)を入力して下さい。");
                    return;
                }
                // Every child is checked before any write, so one unknown number aborts the
                // registration with nothing changed.
                foreach (string child in children)
                {
                    if (BusinessDataInfo.GetData(child).指示書NO == null)
                    {
                        this.showMessage(string.Format("指示書No[{0}]は登録されていません。", child));
                        return;
                    }
                }

                // The completion message appears only if entryData returns; any rethrown error
                // goes to the catch below instead.
                this.entryData(summaryNo, children);
                MessageBox.Show("データ登録が完了しました", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 件数の検証(数字のみ)
        /// </summary>
        private void dgvCount_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            int count;
            // Only count columns (0–8) are checked. An empty value is allowed and later stored as
            // null, "12" passes, and "1a" cancels the edit and keeps focus in the cell.
            if (e.ColumnIndex < COUNT_FIELDS.Length && !string.IsNullOrEmpty(e.FormattedValue.ToString()) && !int.TryParse(e.FormattedValue.ToString(), out count))
            {
                this.showMessage("件数は数字で入力して下さい。");
                e.Cancel = true;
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
        private void SummaryRegisterForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                string message = string.Format("{0}を終了しますか？", this.LblTitle.Text.Trim());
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
        /// 集計用指示書を登録し、集計する指示書を結び付ける(1トランザクション)
        /// </summary>
        private void entryData(string summaryNo, List<string> children)
        {
            // The connection is opened before the transaction begins. Every read and write up to
            // Commit belongs to that one transaction.
            PostgreSQL.Connect();
            try
            {
                PostgreSQL.Transaction().Begin();

                // 集計用指示書(登録済みなら削除して登録し直す)
                業務マスターTableDataSetType summary = BusinessDataInfo._GetData(summaryNo);
                // A new summary gets the next ID. An existing one is deleted and reinserted from
                // the loaded object, which keeps its 業務ID, 社員ID and 入力日.
                if (summary.指示書NO == null)
                {
                    List<List<Object>> maxId = new DbAccesser().SelectData("SELECT MAX(業務id) FROM 業務マスター");
                    // MAX is DBNull on an empty table, which gives ID 1; a maximum of 41 gives 42.
                    summary.業務ID = (maxId[0][0] is DBNull ? 0 : (int)maxId[0][0]) + 1;
                    summary.指示書NO = summaryNo;
                    summary.社員ID = LoginUserData.getID();
                    summary.入力日 = DateTime.Now;
                }
                else
                {
                    BusinessDataInfo.DeleteData(summary.業務ID);
                }
                // The summary points to itself, and this self-link is why 参照 filters out its own
                // number.
                summary.集計用指示書NO = summaryNo;
                summary.集計用業務ID = summary.業務ID;
                summary.JOBname = this.txtJobName.Text;
                DataGridViewRow row = this.dgvCount.Rows[0];
                for (int col = 0; col < COUNT_FIELDS.Length; col++)
                {
                    int count;
                    // An empty or non-numeric cell is stored as null, not 0.
                    typeof(業務マスターTableDataSetType).GetField(COUNT_FIELDS[col]).SetValue(summary, int.TryParse(Convert.ToString(row.Cells[col].Value), out count) ? count : (int?)null);
                }
                summary.区分３ = Convert.ToString(row.Cells[COL_OTHER].Value);
                summary.内製or外注 = Convert.ToString(row.Cells[COL_INOUT].Value);
                // true.Equals treats a null cell value as false.
                summary.サンプル = true.Equals(row.Cells[COL_SAMPLE].Value);
                BusinessDataInfo.InsertData(summary);

                // 外された指示書の結び付けを解除し、集計する指示書を結び付ける
                業務マスターTableAccessor accessor = new 業務マスターTableAccessor(PostgreSQL);
                accessor.SelectByDirectionsNoForDailyReport(summaryNo);
                // ToList takes a snapshot of the loaded rows before any updates run. Rows other
                // than the summary that are not in children have both link fields cleared.
                foreach (業務マスターTableDataSetType linked in accessor.getData().Where(linked => linked.業務ID != summary.業務ID && !children.Contains(linked.指示書NO)).ToList())
                {
                    accessor.UpdateByKey(linked.業務ID, new List<FieldValueType> { new FieldValueType(業務マスターTableFieldsType.集計用指示書NO, null), new FieldValueType(業務マスターTableFieldsType.集計用業務ID, null) });
                }
                foreach (string child in children)
                {
                    // Each child's two link fields are set to the summary's number and ID, so a
                    // child moved from another summary is relinked here.
                    accessor.UpdateByKey(BusinessDataInfo._GetData(child).業務ID, new List<FieldValueType> { new FieldValueType(業務マスターTableFieldsType.集計用指示書NO, summaryNo), new FieldValueType(業務マスターTableFieldsType.集計用業務ID, summary.業務ID) });
                }

                PostgreSQL.Transaction().Commit();
            }
            catch (Exception)
            {
                // The rollback undoes the delete and reinsert together. The rethrow lets
                // btnRegist_Click report the error and skip the success message.
                PostgreSQL.Transaction().Rollback();
                throw;
            }
            finally
            {
                // Disconnect runs on both success and failure.
                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 入力不備のメッセージを表示する
        /// </summary>
        private void showMessage(string message)
        {
            // Input problems use the exclamation icon, while caught exceptions use the error icon.
            MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1);
        }
        #endregion
    }
}
