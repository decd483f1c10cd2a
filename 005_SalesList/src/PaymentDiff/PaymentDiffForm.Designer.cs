using CommonControlsLib.Controls;
namespace PaymentDiff
{
    partial class PaymentDiffForm
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.btn_Output = new System.Windows.Forms.Button();
            this.btnBack = new System.Windows.Forms.Button();
            this.txt_DayDiff = new System.Windows.Forms.Label();
            this.grb_RegistrationStatus = new System.Windows.Forms.GroupBox();
            this.rbt_Dummy = new System.Windows.Forms.RadioButton();
            this.rbt_Real = new System.Windows.Forms.RadioButton();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.rbt_NoSend = new System.Windows.Forms.RadioButton();
            this.rbt_Send = new System.Windows.Forms.RadioButton();
            this.cmb_CustomersData = new CommonControlsLib.Controls.CustomComboBox();
            this.dtp_Start = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.dtp_End = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.groupBox1.SuspendLayout();
            this.grb_RegistrationStatus.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this.dtp_Start);
            this.groupBox1.Controls.Add(this.dtp_End);
            this.groupBox1.Location = new System.Drawing.Point(12, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(263, 76);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "検索入金日";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(6, 48);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(41, 12);
            this.label2.TabIndex = 1;
            this.label2.Text = "終了日";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(6, 23);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(41, 12);
            this.label1.TabIndex = 0;
            this.label1.Text = "開始日";
            // 
            // label3
            // 
            this.label3.Location = new System.Drawing.Point(16, 97);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(77, 21);
            this.label3.TabIndex = 1;
            this.label3.Text = "請求先";
            this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btn_Output
            // 
            this.btn_Output.Location = new System.Drawing.Point(186, 123);
            this.btn_Output.Name = "btn_Output";
            this.btn_Output.Size = new System.Drawing.Size(89, 36);
            this.btn_Output.TabIndex = 6;
            this.btn_Output.Text = "出力";
            this.btn_Output.UseVisualStyleBackColor = true;
            this.btn_Output.Click += new System.EventHandler(this.btn_Output_Click);
            // 
            // btnBack
            // 
            this.btnBack.Location = new System.Drawing.Point(186, 169);
            this.btnBack.Name = "btnBack";
            this.btnBack.Size = new System.Drawing.Size(89, 36);
            this.btnBack.TabIndex = 7;
            this.btnBack.Text = "戻る";
            this.btnBack.UseVisualStyleBackColor = true;
            this.btnBack.Click += new System.EventHandler(this.btnBack_Click);
            // 
            // txt_DayDiff
            // 
            this.txt_DayDiff.AutoSize = true;
            this.txt_DayDiff.Location = new System.Drawing.Point(23, 179);
            this.txt_DayDiff.Name = "txt_DayDiff";
            this.txt_DayDiff.Size = new System.Drawing.Size(35, 12);
            this.txt_DayDiff.TabIndex = 4;
            this.txt_DayDiff.Text = "label4";
            this.txt_DayDiff.Visible = false;
            // 
            // grb_RegistrationStatus
            // 
            this.grb_RegistrationStatus.Controls.Add(this.rbt_Dummy);
            this.grb_RegistrationStatus.Controls.Add(this.rbt_Real);
            this.grb_RegistrationStatus.Location = new System.Drawing.Point(84, 163);
            this.grb_RegistrationStatus.Name = "grb_RegistrationStatus";
            this.grb_RegistrationStatus.Size = new System.Drawing.Size(10, 42);
            this.grb_RegistrationStatus.TabIndex = 5;
            this.grb_RegistrationStatus.TabStop = false;
            this.grb_RegistrationStatus.Text = "登録状態";
            this.grb_RegistrationStatus.Visible = false;
            // 
            // rbt_Dummy
            // 
            this.rbt_Dummy.AutoSize = true;
            this.rbt_Dummy.Location = new System.Drawing.Point(134, 18);
            this.rbt_Dummy.Name = "rbt_Dummy";
            this.rbt_Dummy.Size = new System.Drawing.Size(93, 16);
            this.rbt_Dummy.TabIndex = 0;
            this.rbt_Dummy.Text = "お客様用登録";
            this.rbt_Dummy.UseVisualStyleBackColor = true;
            // 
            // rbt_Real
            // 
            this.rbt_Real.AutoSize = true;
            this.rbt_Real.Checked = true;
            this.rbt_Real.Location = new System.Drawing.Point(29, 18);
            this.rbt_Real.Name = "rbt_Real";
            this.rbt_Real.Size = new System.Drawing.Size(71, 16);
            this.rbt_Real.TabIndex = 1;
            this.rbt_Real.TabStop = true;
            this.rbt_Real.Text = "原価登録";
            this.rbt_Real.UseVisualStyleBackColor = true;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.rbt_NoSend);
            this.groupBox2.Controls.Add(this.rbt_Send);
            this.groupBox2.Location = new System.Drawing.Point(12, 123);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(121, 42);
            this.groupBox2.TabIndex = 3;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "送付対象";
            // 
            // rbt_NoSend
            // 
            this.rbt_NoSend.AutoSize = true;
            this.rbt_NoSend.Location = new System.Drawing.Point(72, 18);
            this.rbt_NoSend.Name = "rbt_NoSend";
            this.rbt_NoSend.Size = new System.Drawing.Size(35, 16);
            this.rbt_NoSend.TabIndex = 1;
            this.rbt_NoSend.Text = "×";
            this.rbt_NoSend.UseVisualStyleBackColor = true;
            // 
            // rbt_Send
            // 
            this.rbt_Send.AutoSize = true;
            this.rbt_Send.Checked = true;
            this.rbt_Send.Location = new System.Drawing.Point(8, 18);
            this.rbt_Send.Name = "rbt_Send";
            this.rbt_Send.Size = new System.Drawing.Size(35, 16);
            this.rbt_Send.TabIndex = 0;
            this.rbt_Send.TabStop = true;
            this.rbt_Send.Text = "◯";
            this.rbt_Send.UseVisualStyleBackColor = true;
            // 
            // cmb_CustomersData
            // 
            this.cmb_CustomersData.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmb_CustomersData.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cmb_CustomersData.CheckOfNotSelect = false;
            this.cmb_CustomersData.DisplayMember = "Name";
            this.cmb_CustomersData.FormattingEnabled = true;
            this.cmb_CustomersData.IdField = null;
            this.cmb_CustomersData.ImeMode = System.Windows.Forms.ImeMode.On;
            this.cmb_CustomersData.Location = new System.Drawing.Point(129, 95);
            this.cmb_CustomersData.Name = "cmb_CustomersData";
            this.cmb_CustomersData.NameField = null;
            this.cmb_CustomersData.Role = null;
            this.cmb_CustomersData.SelectedItem = null;
            this.cmb_CustomersData.Size = new System.Drawing.Size(134, 20);
            this.cmb_CustomersData.TabIndex = 2;
            this.cmb_CustomersData.ValueMember = "Id";
            // 
            // dtp_Start
            // 
            this.dtp_Start.CheckOfNotInput = false;
            this.dtp_Start.CustomFormat = "";
            this.dtp_Start.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtp_Start.Location = new System.Drawing.Point(119, 18);
            this.dtp_Start.Name = "dtp_Start";
            this.dtp_Start.NullValueSupport = false;
            this.dtp_Start.OriginalFormatForDate = CommonControlsLib.Controls.CustomDateTimePicker.OriginalFormatForDateValues.Default;
            this.dtp_Start.Role = null;
            this.dtp_Start.Size = new System.Drawing.Size(134, 19);
            this.dtp_Start.TabIndex = 2;
            this.dtp_Start.Value = new System.DateTime(2013, 1, 15, 9, 42, 57, 289);
            this.dtp_Start.ValueChanged += new System.EventHandler(this.dtp_Start_ValueChanged);
            // 
            // dtp_End
            // 
            this.dtp_End.CheckOfNotInput = false;
            this.dtp_End.CustomFormat = "";
            this.dtp_End.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtp_End.Location = new System.Drawing.Point(119, 43);
            this.dtp_End.Name = "dtp_End";
            this.dtp_End.NullValueSupport = false;
            this.dtp_End.OriginalFormatForDate = CommonControlsLib.Controls.CustomDateTimePicker.OriginalFormatForDateValues.Default;
            this.dtp_End.Role = null;
            this.dtp_End.Size = new System.Drawing.Size(134, 19);
            this.dtp_End.TabIndex = 3;
            this.dtp_End.Value = new System.DateTime(2013, 1, 15, 9, 42, 57, 289);
            this.dtp_End.ValueChanged += new System.EventHandler(this.dtp_End_ValueChanged);
            // 
            // PaymentDiffForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.LightBlue;
            this.ClientSize = new System.Drawing.Size(288, 211);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.txt_DayDiff);
            this.Controls.Add(this.btnBack);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.btn_Output);
            this.Controls.Add(this.cmb_CustomersData);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.grb_RegistrationStatus);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "PaymentDiffForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "入金金額突合せ";
            this.Load += new System.EventHandler(this.PaymentDiffForm_Load);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.grb_RegistrationStatus.ResumeLayout(false);
            this.grb_RegistrationStatus.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private CustomDateTimePicker dtp_Start;
        private CustomDateTimePicker dtp_End;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Button btn_Output;
        private CustomComboBox cmb_CustomersData;
        private System.Windows.Forms.Button btnBack;
        private System.Windows.Forms.Label txt_DayDiff;
        private System.Windows.Forms.GroupBox grb_RegistrationStatus;
        private System.Windows.Forms.RadioButton rbt_Dummy;
        private System.Windows.Forms.RadioButton rbt_Real;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.RadioButton rbt_NoSend;
        private System.Windows.Forms.RadioButton rbt_Send;
    }
}
