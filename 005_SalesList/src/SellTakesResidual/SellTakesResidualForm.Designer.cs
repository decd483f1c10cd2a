namespace SellTakesResidual
{
    partial class SellTakesResidualForm
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SellTakesResidualForm));
            this.btn_Output = new System.Windows.Forms.Button();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.groupBox7 = new System.Windows.Forms.GroupBox();
            this.rbn_CurrencyDol = new System.Windows.Forms.RadioButton();
            this.rbn_CurrencyEn = new System.Windows.Forms.RadioButton();
            this.btnBack = new System.Windows.Forms.Button();
            this.grb_RegistrationStatus = new System.Windows.Forms.GroupBox();
            this.rbt_Dummy = new System.Windows.Forms.RadioButton();
            this.rbt_Real = new System.Windows.Forms.RadioButton();
            this.SendStatusBox = new System.Windows.Forms.GroupBox();
            this.rbt_NoSend = new System.Windows.Forms.RadioButton();
            this.rbt_Send = new System.Windows.Forms.RadioButton();
            this.dtp_Calendar = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.cmb_CustomersData = new CommonControlsLib.Controls.CustomComboBox();
            this.groupBox7.SuspendLayout();
            this.grb_RegistrationStatus.SuspendLayout();
            this.SendStatusBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // btn_Output
            // 
            this.btn_Output.Location = new System.Drawing.Point(242, 68);
            this.btn_Output.Name = "btn_Output";
            this.btn_Output.Size = new System.Drawing.Size(89, 36);
            this.btn_Output.TabIndex = 6;
            this.btn_Output.Text = "出力";
            this.btn_Output.UseVisualStyleBackColor = true;
            this.btn_Output.Click += new System.EventHandler(this.btn_Output_Click);
            // 
            // label1
            // 
            this.label1.Location = new System.Drawing.Point(12, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(119, 21);
            this.label1.TabIndex = 0;
            this.label1.Text = "入金・請求日";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // label2
            // 
            this.label2.Location = new System.Drawing.Point(12, 30);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(119, 21);
            this.label2.TabIndex = 2;
            this.label2.Text = "請求先";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // groupBox7
            // 
            this.groupBox7.Controls.Add(this.rbn_CurrencyDol);
            this.groupBox7.Controls.Add(this.rbn_CurrencyEn);
            this.groupBox7.Location = new System.Drawing.Point(14, 62);
            this.groupBox7.Name = "groupBox7";
            this.groupBox7.Size = new System.Drawing.Size(99, 42);
            this.groupBox7.TabIndex = 4;
            this.groupBox7.TabStop = false;
            this.groupBox7.Text = "通貨";
            // 
            // rbn_CurrencyDol
            // 
            this.rbn_CurrencyDol.AutoSize = true;
            this.rbn_CurrencyDol.Location = new System.Drawing.Point(49, 18);
            this.rbn_CurrencyDol.Name = "rbn_CurrencyDol";
            this.rbn_CurrencyDol.Size = new System.Drawing.Size(42, 16);
            this.rbn_CurrencyDol.TabIndex = 1;
            this.rbn_CurrencyDol.Text = "ドル";
            this.rbn_CurrencyDol.UseVisualStyleBackColor = true;
            // 
            // rbn_CurrencyEn
            // 
            this.rbn_CurrencyEn.AutoSize = true;
            this.rbn_CurrencyEn.Checked = true;
            this.rbn_CurrencyEn.Location = new System.Drawing.Point(8, 18);
            this.rbn_CurrencyEn.Name = "rbn_CurrencyEn";
            this.rbn_CurrencyEn.Size = new System.Drawing.Size(35, 16);
            this.rbn_CurrencyEn.TabIndex = 0;
            this.rbn_CurrencyEn.TabStop = true;
            this.rbn_CurrencyEn.Text = "円";
            this.rbn_CurrencyEn.UseVisualStyleBackColor = true;
            // 
            // btnBack
            // 
            this.btnBack.Location = new System.Drawing.Point(242, 110);
            this.btnBack.Name = "btnBack";
            this.btnBack.Size = new System.Drawing.Size(89, 36);
            this.btnBack.TabIndex = 7;
            this.btnBack.Text = "戻る";
            this.btnBack.UseVisualStyleBackColor = true;
            this.btnBack.Click += new System.EventHandler(this.btnBack_Click);
            // 
            // grb_RegistrationStatus
            // 
            this.grb_RegistrationStatus.Controls.Add(this.rbt_Dummy);
            this.grb_RegistrationStatus.Controls.Add(this.rbt_Real);
            this.grb_RegistrationStatus.Location = new System.Drawing.Point(12, 110);
            this.grb_RegistrationStatus.Name = "grb_RegistrationStatus";
            this.grb_RegistrationStatus.Size = new System.Drawing.Size(189, 42);
            this.grb_RegistrationStatus.TabIndex = 5;
            this.grb_RegistrationStatus.TabStop = false;
            this.grb_RegistrationStatus.Text = "登録状態";
            this.grb_RegistrationStatus.Visible = false;
            // 
            // rbt_Dummy
            // 
            this.rbt_Dummy.AutoSize = true;
            this.rbt_Dummy.Location = new System.Drawing.Point(90, 18);
            this.rbt_Dummy.Name = "rbt_Dummy";
            this.rbt_Dummy.Size = new System.Drawing.Size(93, 16);
            this.rbt_Dummy.TabIndex = 1;
            this.rbt_Dummy.Text = "お客様用登録";
            this.rbt_Dummy.UseVisualStyleBackColor = true;
            // 
            // rbt_Real
            // 
            this.rbt_Real.AutoSize = true;
            this.rbt_Real.Checked = true;
            this.rbt_Real.Location = new System.Drawing.Point(13, 18);
            this.rbt_Real.Name = "rbt_Real";
            this.rbt_Real.Size = new System.Drawing.Size(71, 16);
            this.rbt_Real.TabIndex = 0;
            this.rbt_Real.TabStop = true;
            this.rbt_Real.Text = "原価登録";
            this.rbt_Real.UseVisualStyleBackColor = true;
            // 
            // SendStatusBox
            // 
            this.SendStatusBox.Controls.Add(this.rbt_NoSend);
            this.SendStatusBox.Controls.Add(this.rbt_Send);
            this.SendStatusBox.Location = new System.Drawing.Point(119, 62);
            this.SendStatusBox.Name = "SendStatusBox";
            this.SendStatusBox.Size = new System.Drawing.Size(99, 42);
            this.SendStatusBox.TabIndex = 6;
            this.SendStatusBox.TabStop = false;
            this.SendStatusBox.Text = "送付状態";
            // 
            // rbt_NoSend
            // 
            this.rbt_NoSend.AutoSize = true;
            this.rbt_NoSend.Location = new System.Drawing.Point(54, 18);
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
            this.rbt_Send.Location = new System.Drawing.Point(13, 18);
            this.rbt_Send.Name = "rbt_Send";
            this.rbt_Send.Size = new System.Drawing.Size(35, 16);
            this.rbt_Send.TabIndex = 0;
            this.rbt_Send.TabStop = true;
            this.rbt_Send.Text = "◯";
            this.rbt_Send.UseVisualStyleBackColor = true;
            // 
            // dtp_Calendar
            // 
            this.dtp_Calendar.CheckOfNotInput = false;
            this.dtp_Calendar.CustomFormat = "";
            this.dtp_Calendar.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtp_Calendar.Location = new System.Drawing.Point(137, 11);
            this.dtp_Calendar.Name = "dtp_Calendar";
            this.dtp_Calendar.NullValueSupport = false;
            this.dtp_Calendar.OriginalFormatForDate = default(CommonControlsLib.Controls.CustomDateTimePicker.OriginalFormatForDateValues);
            this.dtp_Calendar.Role = null;
            this.dtp_Calendar.Size = new System.Drawing.Size(189, 19);
            this.dtp_Calendar.TabIndex = 1;
            this.dtp_Calendar.Value = new System.DateTime(2012, 9, 18, 14, 57, 14, 475);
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
            this.cmb_CustomersData.Location = new System.Drawing.Point(137, 36);
            this.cmb_CustomersData.Name = "cmb_CustomersData";
            this.cmb_CustomersData.NameField = null;
            this.cmb_CustomersData.Role = null;
            this.cmb_CustomersData.SelectedItem = null;
            this.cmb_CustomersData.Size = new System.Drawing.Size(189, 20);
            this.cmb_CustomersData.TabIndex = 3;
            this.cmb_CustomersData.ValueMember = "Id";
            // 
            // SellTakesResidualForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.LightBlue;
            this.ClientSize = new System.Drawing.Size(343, 153);
            this.Controls.Add(this.SendStatusBox);
            this.Controls.Add(this.btn_Output);
            this.Controls.Add(this.grb_RegistrationStatus);
            this.Controls.Add(this.btnBack);
            this.Controls.Add(this.groupBox7);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.dtp_Calendar);
            this.Controls.Add(this.cmb_CustomersData);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "SellTakesResidualForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "売掛算出力";
            this.Load += new System.EventHandler(this.SellTakesResidualForm_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.SellTakesResidualForm_KeyDown);
            this.groupBox7.ResumeLayout(false);
            this.groupBox7.PerformLayout();
            this.grb_RegistrationStatus.ResumeLayout(false);
            this.grb_RegistrationStatus.PerformLayout();
            this.SendStatusBox.ResumeLayout(false);
            this.SendStatusBox.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private CommonControlsLib.Controls.CustomComboBox cmb_CustomersData;
        private CommonControlsLib.Controls.CustomDateTimePicker dtp_Calendar;
        private System.Windows.Forms.Button btn_Output;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.GroupBox groupBox7;
        private System.Windows.Forms.RadioButton rbn_CurrencyDol;
        private System.Windows.Forms.RadioButton rbn_CurrencyEn;
        private System.Windows.Forms.Button btnBack;
        private System.Windows.Forms.GroupBox grb_RegistrationStatus;
        private System.Windows.Forms.RadioButton rbt_Dummy;
        private System.Windows.Forms.RadioButton rbt_Real;
        private System.Windows.Forms.GroupBox SendStatusBox;
        private System.Windows.Forms.RadioButton rbt_NoSend;
        private System.Windows.Forms.RadioButton rbt_Send;
    }
}
