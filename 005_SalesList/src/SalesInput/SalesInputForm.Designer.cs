namespace SalesInput
{
    partial class SalesInputForm
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SalesInputForm));
            this.label1 = new System.Windows.Forms.Label();
            this.tbx_SlipNum = new System.Windows.Forms.TextBox();
            this.label7 = new System.Windows.Forms.Label();
            this.lbx_InstructionsNumber = new System.Windows.Forms.TextBox();
            this.btn_InstructionsNumber = new System.Windows.Forms.Button();
            this.label2 = new System.Windows.Forms.Label();
            this.tbx_EstimateNum = new System.Windows.Forms.TextBox();
            this.btn_EstimateNum = new System.Windows.Forms.Button();
            this.label3 = new System.Windows.Forms.Label();
            this.txb_CostQuoteNo = new System.Windows.Forms.TextBox();
            this.label6 = new System.Windows.Forms.Label();
            this.txb_ProcessMemo = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.tbx_CustomerCode = new System.Windows.Forms.TextBox();
            this.cmb_CustomerName = new CommonControlsLib.Controls.CustomComboBox();
            this.btn_EstimateVersionRef = new System.Windows.Forms.Button();
            this.btn_CustomerDetail = new System.Windows.Forms.Button();
            this.label14 = new System.Windows.Forms.Label();
            this.txb_Billing = new System.Windows.Forms.TextBox();
            this.cmb_Billing = new CommonControlsLib.Controls.CustomComboBox();
            this.label5 = new System.Windows.Forms.Label();
            this.cmb_Sales = new CommonControlsLib.Controls.CustomComboBox();
            this.label10 = new System.Windows.Forms.Label();
            this.dtp_DocumentDate = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.label11 = new System.Windows.Forms.Label();
            this.dtp_BillingDate = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.btn_CutoffDateAuto = new System.Windows.Forms.Button();
            this.label12 = new System.Windows.Forms.Label();
            this.dtp_DatePayment = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.btn_DatePaymentAuto = new System.Windows.Forms.Button();
            this.label13 = new System.Windows.Forms.Label();
            this.cmb_TaxCategory = new CommonControlsLib.Controls.CustomComboBox();
            this.label16 = new System.Windows.Forms.Label();
            this.cmb_TaxationMethod = new CommonControlsLib.Controls.CustomComboBox();
            this.label17 = new System.Windows.Forms.Label();
            this.tbx_Discount = new System.Windows.Forms.TextBox();
            this.label9 = new System.Windows.Forms.Label();
            this.tbx_Rate = new System.Windows.Forms.TextBox();
            this.btn_Rate = new System.Windows.Forms.Button();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.rdb_Confirm = new System.Windows.Forms.RadioButton();
            this.rdb_Interim = new System.Windows.Forms.RadioButton();
            this.grb_Currency = new System.Windows.Forms.GroupBox();
            this.rbn_En = new System.Windows.Forms.RadioButton();
            this.rbn_Dol = new System.Windows.Forms.RadioButton();
            this.grb_RegistrationStatus = new System.Windows.Forms.GroupBox();
            this.rbt_Real = new System.Windows.Forms.RadioButton();
            this.rbt_Dummy = new System.Windows.Forms.RadioButton();
            this.sendStatusBox = new System.Windows.Forms.GroupBox();
            this.rbt_Send = new System.Windows.Forms.RadioButton();
            this.rbt_NotSend = new System.Windows.Forms.RadioButton();
            this.label8 = new System.Windows.Forms.Label();
            this.txb_Memo = new System.Windows.Forms.TextBox();
            this.grid = new System.Windows.Forms.DataGridView();
            this.label15 = new System.Windows.Forms.Label();
            this.tbx_TotalTax = new System.Windows.Forms.TextBox();
            this.txb_Amount_Hidde = new System.Windows.Forms.TextBox();
            this.label18 = new System.Windows.Forms.Label();
            this.tbx_TotalAmount = new System.Windows.Forms.TextBox();
            this.button1 = new System.Windows.Forms.Button();
            this.btn_Registration = new System.Windows.Forms.Button();
            this.btn_Cancel = new System.Windows.Forms.Button();
            this.cms_gridMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripMenuItem();
            this.clm_InstructionsNumber = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_Detail = new System.Windows.Forms.DataGridViewComboBoxColumn();
            this.clm_ModelName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_Quantity = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_Unit = new System.Windows.Forms.DataGridViewComboBoxColumn();
            this.clm_UnitPrice = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_Amount = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_Remarks = new System.Windows.Forms.DataGridViewTextBoxColumn();
            ((System.ComponentModel.ISupportInitialize)(this.grid)).BeginInit();
            this.groupBox1.SuspendLayout();
            this.grb_Currency.SuspendLayout();
            this.grb_RegistrationStatus.SuspendLayout();
            this.sendStatusBox.SuspendLayout();
            this.cms_gridMenu.SuspendLayout();
            this.SuspendLayout();
            // label1
            this.label1.Location = new System.Drawing.Point(12, 12);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(80, 19);
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label1.Text = "伝票番号";
            // tbx_SlipNum
            this.tbx_SlipNum.Location = new System.Drawing.Point(95, 12);
            this.tbx_SlipNum.Name = "tbx_SlipNum";
            this.tbx_SlipNum.Size = new System.Drawing.Size(100, 19);
            this.tbx_SlipNum.TabIndex = 1;
            this.tbx_SlipNum.ReadOnly = true;
            // label7
            this.label7.Location = new System.Drawing.Point(12, 38);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(80, 19);
            this.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label7.Text = "指示書番号";
            // lbx_InstructionsNumber
            this.lbx_InstructionsNumber.Location = new System.Drawing.Point(95, 38);
            this.lbx_InstructionsNumber.Name = "lbx_InstructionsNumber";
            this.lbx_InstructionsNumber.Size = new System.Drawing.Size(130, 60);
            this.lbx_InstructionsNumber.TabIndex = 2;
            this.lbx_InstructionsNumber.Multiline = true;
            this.lbx_InstructionsNumber.AcceptsReturn = true;
            this.lbx_InstructionsNumber.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.lbx_InstructionsNumber.Validated += new System.EventHandler(this.lbx_InstructionsNumber_Validated);
            // btn_InstructionsNumber
            this.btn_InstructionsNumber.Location = new System.Drawing.Point(230, 38);
            this.btn_InstructionsNumber.Name = "btn_InstructionsNumber";
            this.btn_InstructionsNumber.Size = new System.Drawing.Size(60, 23);
            this.btn_InstructionsNumber.TabIndex = 3;
            this.btn_InstructionsNumber.UseVisualStyleBackColor = true;
            this.btn_InstructionsNumber.Text = "取込";
            this.btn_InstructionsNumber.Click += new System.EventHandler(this.btn_InstructionsNumber_Click);
            // label2
            this.label2.Location = new System.Drawing.Point(300, 38);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(80, 19);
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label2.Text = "見積番号";
            // tbx_EstimateNum
            this.tbx_EstimateNum.Location = new System.Drawing.Point(383, 38);
            this.tbx_EstimateNum.Name = "tbx_EstimateNum";
            this.tbx_EstimateNum.Size = new System.Drawing.Size(130, 60);
            this.tbx_EstimateNum.TabIndex = 4;
            this.tbx_EstimateNum.Multiline = true;
            this.tbx_EstimateNum.AcceptsReturn = true;
            this.tbx_EstimateNum.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            // btn_EstimateNum
            this.btn_EstimateNum.Location = new System.Drawing.Point(518, 38);
            this.btn_EstimateNum.Name = "btn_EstimateNum";
            this.btn_EstimateNum.Size = new System.Drawing.Size(60, 23);
            this.btn_EstimateNum.TabIndex = 5;
            this.btn_EstimateNum.UseVisualStyleBackColor = true;
            this.btn_EstimateNum.Text = "取込";
            this.btn_EstimateNum.Click += new System.EventHandler(this.btn_EstimateNum_Click);
            // label3
            this.label3.Location = new System.Drawing.Point(590, 38);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(80, 19);
            this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label3.Text = "原価見積番号";
            // txb_CostQuoteNo
            this.txb_CostQuoteNo.Location = new System.Drawing.Point(673, 38);
            this.txb_CostQuoteNo.Name = "txb_CostQuoteNo";
            this.txb_CostQuoteNo.Size = new System.Drawing.Size(150, 60);
            this.txb_CostQuoteNo.TabIndex = 6;
            this.txb_CostQuoteNo.Multiline = true;
            this.txb_CostQuoteNo.ReadOnly = true;
            // label6
            this.label6.Location = new System.Drawing.Point(830, 38);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(60, 19);
            this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label6.Text = "見積備考";
            // txb_ProcessMemo
            this.txb_ProcessMemo.Location = new System.Drawing.Point(893, 38);
            this.txb_ProcessMemo.Name = "txb_ProcessMemo";
            this.txb_ProcessMemo.Size = new System.Drawing.Size(285, 60);
            this.txb_ProcessMemo.TabIndex = 7;
            this.txb_ProcessMemo.Multiline = true;
            this.txb_ProcessMemo.ReadOnly = true;
            this.txb_ProcessMemo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            // label4
            this.label4.Location = new System.Drawing.Point(12, 106);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(80, 19);
            this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label4.Text = "顧客";
            // tbx_CustomerCode
            this.tbx_CustomerCode.Location = new System.Drawing.Point(95, 106);
            this.tbx_CustomerCode.Name = "tbx_CustomerCode";
            this.tbx_CustomerCode.Size = new System.Drawing.Size(70, 19);
            this.tbx_CustomerCode.TabIndex = 8;
            this.tbx_CustomerCode.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.tbx_CustomerCode.Validating += new System.ComponentModel.CancelEventHandler(this.tbx_CustomerCode_Validating);
            this.tbx_CustomerCode.Validated += new System.EventHandler(this.tbx_CustomerCode_Validated);
            // cmb_CustomerName
            this.cmb_CustomerName.Location = new System.Drawing.Point(170, 106);
            this.cmb_CustomerName.Name = "cmb_CustomerName";
            this.cmb_CustomerName.Size = new System.Drawing.Size(300, 20);
            this.cmb_CustomerName.TabIndex = 9;
            this.cmb_CustomerName.DisplayMember = "Name";
            this.cmb_CustomerName.ValueMember = "Id";
            this.cmb_CustomerName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmb_CustomerName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cmb_CustomerName.SelectedValueChanged += new System.EventHandler(this.cmb_CustomerName_SelectedValueChanged);
            this.cmb_CustomerName.SelectionChangeCommitted += new System.EventHandler(this.cmb_CustomerName_SelectionChangeCommitted);
            // btn_EstimateVersionRef
            this.btn_EstimateVersionRef.Location = new System.Drawing.Point(476, 104);
            this.btn_EstimateVersionRef.Name = "btn_EstimateVersionRef";
            this.btn_EstimateVersionRef.Size = new System.Drawing.Size(80, 23);
            this.btn_EstimateVersionRef.TabIndex = 10;
            this.btn_EstimateVersionRef.UseVisualStyleBackColor = true;
            this.btn_EstimateVersionRef.Text = "顧客参照";
            this.btn_EstimateVersionRef.Click += new System.EventHandler(this.btn_EstimateVersionRef_Click);
            // btn_CustomerDetail
            this.btn_CustomerDetail.Location = new System.Drawing.Point(562, 104);
            this.btn_CustomerDetail.Name = "btn_CustomerDetail";
            this.btn_CustomerDetail.Size = new System.Drawing.Size(80, 23);
            this.btn_CustomerDetail.TabIndex = 11;
            this.btn_CustomerDetail.UseVisualStyleBackColor = true;
            this.btn_CustomerDetail.Visible = false;
            this.btn_CustomerDetail.Text = "顧客詳細";
            this.btn_CustomerDetail.Click += new System.EventHandler(this.btn_CustomerDetail_Click);
            // label14
            this.label14.Location = new System.Drawing.Point(12, 132);
            this.label14.Name = "label14";
            this.label14.Size = new System.Drawing.Size(80, 19);
            this.label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label14.Text = "請求先";
            // txb_Billing
            this.txb_Billing.Location = new System.Drawing.Point(95, 132);
            this.txb_Billing.Name = "txb_Billing";
            this.txb_Billing.Size = new System.Drawing.Size(70, 19);
            this.txb_Billing.TabIndex = 12;
            this.txb_Billing.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txb_Billing.Validating += new System.ComponentModel.CancelEventHandler(this.txb_Billing_Validating);
            this.txb_Billing.Validated += new System.EventHandler(this.txb_Billing_Validated);
            // cmb_Billing
            this.cmb_Billing.Location = new System.Drawing.Point(170, 132);
            this.cmb_Billing.Name = "cmb_Billing";
            this.cmb_Billing.Size = new System.Drawing.Size(300, 20);
            this.cmb_Billing.TabIndex = 13;
            this.cmb_Billing.DisplayMember = "Name";
            this.cmb_Billing.ValueMember = "Id";
            this.cmb_Billing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmb_Billing.SelectionChangeCommitted += new System.EventHandler(this.cmb_Billing_SelectionChangeCommitted);
            // label5
            this.label5.Location = new System.Drawing.Point(590, 132);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(80, 19);
            this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label5.Text = "営業担当";
            // cmb_Sales
            this.cmb_Sales.Location = new System.Drawing.Point(673, 132);
            this.cmb_Sales.Name = "cmb_Sales";
            this.cmb_Sales.Size = new System.Drawing.Size(150, 20);
            this.cmb_Sales.TabIndex = 14;
            this.cmb_Sales.DisplayMember = "Name";
            this.cmb_Sales.ValueMember = "Id";
            this.cmb_Sales.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmb_Sales.IdField = "社員ID";
            this.cmb_Sales.NameField = "氏名";
            this.cmb_Sales.SelectionChangeCommitted += new System.EventHandler(this.cmb_Sales_SelectionChangeCommitted);
            // label10
            this.label10.Location = new System.Drawing.Point(12, 158);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(80, 19);
            this.label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label10.Text = "伝票日付";
            // dtp_DocumentDate
            this.dtp_DocumentDate.Location = new System.Drawing.Point(95, 158);
            this.dtp_DocumentDate.Name = "dtp_DocumentDate";
            this.dtp_DocumentDate.Size = new System.Drawing.Size(150, 19);
            this.dtp_DocumentDate.TabIndex = 15;
            this.dtp_DocumentDate.Validated += new System.EventHandler(this.dtp_DocumentDate_Validated);
            // label11
            this.label11.Location = new System.Drawing.Point(300, 158);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(80, 19);
            this.label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label11.Text = "請求日";
            // dtp_BillingDate
            this.dtp_BillingDate.Location = new System.Drawing.Point(383, 158);
            this.dtp_BillingDate.Name = "dtp_BillingDate";
            this.dtp_BillingDate.Size = new System.Drawing.Size(150, 19);
            this.dtp_BillingDate.TabIndex = 16;
            this.dtp_BillingDate.NullValueSupport = true;
            this.dtp_BillingDate.Validated += new System.EventHandler(this.dtp_BillingDate_Validated);
            // btn_CutoffDateAuto
            this.btn_CutoffDateAuto.Location = new System.Drawing.Point(538, 156);
            this.btn_CutoffDateAuto.Name = "btn_CutoffDateAuto";
            this.btn_CutoffDateAuto.Size = new System.Drawing.Size(50, 23);
            this.btn_CutoffDateAuto.TabIndex = 17;
            this.btn_CutoffDateAuto.UseVisualStyleBackColor = true;
            this.btn_CutoffDateAuto.Text = "自動";
            this.btn_CutoffDateAuto.Click += new System.EventHandler(this.btn_CutoffDateAuto_Click);
            // label12
            this.label12.Location = new System.Drawing.Point(590, 158);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(80, 19);
            this.label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label12.Text = "入金予定日";
            // dtp_DatePayment
            this.dtp_DatePayment.Location = new System.Drawing.Point(673, 158);
            this.dtp_DatePayment.Name = "dtp_DatePayment";
            this.dtp_DatePayment.Size = new System.Drawing.Size(150, 19);
            this.dtp_DatePayment.TabIndex = 18;
            this.dtp_DatePayment.NullValueSupport = true;
            this.dtp_DatePayment.Validated += new System.EventHandler(this.dtp_DatePayment_Validated);
            // btn_DatePaymentAuto
            this.btn_DatePaymentAuto.Location = new System.Drawing.Point(828, 156);
            this.btn_DatePaymentAuto.Name = "btn_DatePaymentAuto";
            this.btn_DatePaymentAuto.Size = new System.Drawing.Size(50, 23);
            this.btn_DatePaymentAuto.TabIndex = 19;
            this.btn_DatePaymentAuto.UseVisualStyleBackColor = true;
            this.btn_DatePaymentAuto.Text = "自動";
            this.btn_DatePaymentAuto.Click += new System.EventHandler(this.btn_DatePaymentAuto_Click);
            // label13
            this.label13.Location = new System.Drawing.Point(12, 184);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(80, 19);
            this.label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label13.Text = "税区分";
            // cmb_TaxCategory
            this.cmb_TaxCategory.Location = new System.Drawing.Point(95, 184);
            this.cmb_TaxCategory.Name = "cmb_TaxCategory";
            this.cmb_TaxCategory.Size = new System.Drawing.Size(150, 20);
            this.cmb_TaxCategory.TabIndex = 20;
            this.cmb_TaxCategory.DisplayMember = "Name";
            this.cmb_TaxCategory.ValueMember = "Id";
            this.cmb_TaxCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmb_TaxCategory.SelectionChangeCommitted += new System.EventHandler(this.cmb_TaxCategory_SelectionChangeCommitted);
            // label16
            this.label16.Location = new System.Drawing.Point(300, 184);
            this.label16.Name = "label16";
            this.label16.Size = new System.Drawing.Size(80, 19);
            this.label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label16.Text = "課税方法";
            // cmb_TaxationMethod
            this.cmb_TaxationMethod.Location = new System.Drawing.Point(383, 184);
            this.cmb_TaxationMethod.Name = "cmb_TaxationMethod";
            this.cmb_TaxationMethod.Size = new System.Drawing.Size(150, 20);
            this.cmb_TaxationMethod.TabIndex = 21;
            this.cmb_TaxationMethod.DisplayMember = "Name";
            this.cmb_TaxationMethod.ValueMember = "Id";
            this.cmb_TaxationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmb_TaxationMethod.SelectionChangeCommitted += new System.EventHandler(this.cmb_TaxationMethod_SelectionChangeCommitted);
            // label17
            this.label17.Location = new System.Drawing.Point(590, 184);
            this.label17.Name = "label17";
            this.label17.Size = new System.Drawing.Size(80, 19);
            this.label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label17.Text = "値引き";
            // tbx_Discount
            this.tbx_Discount.Location = new System.Drawing.Point(673, 184);
            this.tbx_Discount.Name = "tbx_Discount";
            this.tbx_Discount.Size = new System.Drawing.Size(100, 19);
            this.tbx_Discount.TabIndex = 22;
            this.tbx_Discount.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.tbx_Discount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.tbx_Discount.Leave += new System.EventHandler(this.tbx_Discount_Leave);
            this.tbx_Discount.Validated += new System.EventHandler(this.tbx_Discount_Validated);
            // label9
            this.label9.Location = new System.Drawing.Point(830, 184);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(60, 19);
            this.label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label9.Text = "為替レート";
            // tbx_Rate
            this.tbx_Rate.Location = new System.Drawing.Point(893, 184);
            this.tbx_Rate.Name = "tbx_Rate";
            this.tbx_Rate.Size = new System.Drawing.Size(80, 19);
            this.tbx_Rate.TabIndex = 23;
            this.tbx_Rate.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.tbx_Rate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // btn_Rate
            this.btn_Rate.Location = new System.Drawing.Point(978, 182);
            this.btn_Rate.Name = "btn_Rate";
            this.btn_Rate.Size = new System.Drawing.Size(50, 23);
            this.btn_Rate.TabIndex = 24;
            this.btn_Rate.UseVisualStyleBackColor = true;
            this.btn_Rate.Text = "適用";
            this.btn_Rate.Click += new System.EventHandler(this.btn_Rate_Click);
            // groupBox1
            this.groupBox1.Controls.Add(this.rdb_Confirm);
            this.groupBox1.Controls.Add(this.rdb_Interim);
            this.groupBox1.Location = new System.Drawing.Point(12, 208);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(150, 42);
            this.groupBox1.TabIndex = 25;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "伝票発行状態";
            // rdb_Confirm
            this.rdb_Confirm.Location = new System.Drawing.Point(8, 17);
            this.rdb_Confirm.Name = "rdb_Confirm";
            this.rdb_Confirm.Size = new System.Drawing.Size(47, 16);
            this.rdb_Confirm.TabIndex = 0;
            this.rdb_Confirm.AutoSize = true;
            this.rdb_Confirm.Text = "確定";
            this.rdb_Confirm.CheckedChanged += new System.EventHandler(this.rdb_Confirm_CheckedChanged);
            // rdb_Interim
            this.rdb_Interim.Location = new System.Drawing.Point(61, 17);
            this.rdb_Interim.Name = "rdb_Interim";
            this.rdb_Interim.Size = new System.Drawing.Size(71, 16);
            this.rdb_Interim.TabIndex = 1;
            this.rdb_Interim.AutoSize = true;
            this.rdb_Interim.Checked = true;
            this.rdb_Interim.Text = "一時保存";
            // grb_Currency
            this.grb_Currency.Controls.Add(this.rbn_En);
            this.grb_Currency.Controls.Add(this.rbn_Dol);
            this.grb_Currency.Location = new System.Drawing.Point(168, 208);
            this.grb_Currency.Name = "grb_Currency";
            this.grb_Currency.Size = new System.Drawing.Size(110, 42);
            this.grb_Currency.TabIndex = 26;
            this.grb_Currency.TabStop = false;
            this.grb_Currency.Text = "通貨";
            // rbn_En
            this.rbn_En.Location = new System.Drawing.Point(8, 17);
            this.rbn_En.Name = "rbn_En";
            this.rbn_En.Size = new System.Drawing.Size(35, 16);
            this.rbn_En.TabIndex = 0;
            this.rbn_En.AutoSize = true;
            this.rbn_En.Checked = true;
            this.rbn_En.Text = "円";
            this.rbn_En.CheckedChanged += new System.EventHandler(this.rbn_En_CheckedChanged);
            // rbn_Dol
            this.rbn_Dol.Location = new System.Drawing.Point(49, 17);
            this.rbn_Dol.Name = "rbn_Dol";
            this.rbn_Dol.Size = new System.Drawing.Size(42, 16);
            this.rbn_Dol.TabIndex = 1;
            this.rbn_Dol.AutoSize = true;
            this.rbn_Dol.Text = "ドル";
            // grb_RegistrationStatus
            this.grb_RegistrationStatus.Controls.Add(this.rbt_Real);
            this.grb_RegistrationStatus.Controls.Add(this.rbt_Dummy);
            this.grb_RegistrationStatus.Location = new System.Drawing.Point(284, 208);
            this.grb_RegistrationStatus.Name = "grb_RegistrationStatus";
            this.grb_RegistrationStatus.Size = new System.Drawing.Size(190, 42);
            this.grb_RegistrationStatus.TabIndex = 27;
            this.grb_RegistrationStatus.TabStop = false;
            this.grb_RegistrationStatus.Text = "登録状態";
            // rbt_Real
            this.rbt_Real.Location = new System.Drawing.Point(8, 17);
            this.rbt_Real.Name = "rbt_Real";
            this.rbt_Real.Size = new System.Drawing.Size(71, 16);
            this.rbt_Real.TabIndex = 0;
            this.rbt_Real.AutoSize = true;
            this.rbt_Real.Text = "原価登録";
            this.rbt_Real.CheckedChanged += new System.EventHandler(this.rbt_Real_CheckedChanged);
            // rbt_Dummy
            this.rbt_Dummy.Location = new System.Drawing.Point(85, 17);
            this.rbt_Dummy.Name = "rbt_Dummy";
            this.rbt_Dummy.Size = new System.Drawing.Size(93, 16);
            this.rbt_Dummy.TabIndex = 1;
            this.rbt_Dummy.AutoSize = true;
            this.rbt_Dummy.Text = "お客様用登録";
            // sendStatusBox
            this.sendStatusBox.Controls.Add(this.rbt_Send);
            this.sendStatusBox.Controls.Add(this.rbt_NotSend);
            this.sendStatusBox.Location = new System.Drawing.Point(480, 208);
            this.sendStatusBox.Name = "sendStatusBox";
            this.sendStatusBox.Size = new System.Drawing.Size(100, 42);
            this.sendStatusBox.TabIndex = 28;
            this.sendStatusBox.TabStop = false;
            this.sendStatusBox.Text = "送付状態";
            // rbt_Send
            this.rbt_Send.Location = new System.Drawing.Point(8, 17);
            this.rbt_Send.Name = "rbt_Send";
            this.rbt_Send.Size = new System.Drawing.Size(35, 16);
            this.rbt_Send.TabIndex = 0;
            this.rbt_Send.AutoSize = true;
            this.rbt_Send.Checked = true;
            this.rbt_Send.Text = "◯";
            this.rbt_Send.CheckedChanged += new System.EventHandler(this.rbt_Send_CheckedChanged);
            // rbt_NotSend
            this.rbt_NotSend.Location = new System.Drawing.Point(49, 17);
            this.rbt_NotSend.Name = "rbt_NotSend";
            this.rbt_NotSend.Size = new System.Drawing.Size(35, 16);
            this.rbt_NotSend.TabIndex = 1;
            this.rbt_NotSend.AutoSize = true;
            this.rbt_NotSend.Text = "×";
            this.rbt_NotSend.CheckedChanged += new System.EventHandler(this.rbt_NotSend_CheckedChanged);
            // label8
            this.label8.Location = new System.Drawing.Point(590, 210);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(80, 19);
            this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label8.Text = "メモ";
            // txb_Memo
            this.txb_Memo.Location = new System.Drawing.Point(673, 210);
            this.txb_Memo.Name = "txb_Memo";
            this.txb_Memo.Size = new System.Drawing.Size(505, 40);
            this.txb_Memo.TabIndex = 29;
            this.txb_Memo.Multiline = true;
            this.txb_Memo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txb_Memo.Validated += new System.EventHandler(this.txb_Memo_Validated);
            // grid
            this.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grid.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clm_InstructionsNumber,
            this.clm_Detail,
            this.clm_ModelName,
            this.clm_Quantity,
            this.clm_Unit,
            this.clm_UnitPrice,
            this.clm_Amount,
            this.clm_Remarks});
            this.grid.Location = new System.Drawing.Point(12, 258);
            this.grid.Name = "grid";
            this.grid.Size = new System.Drawing.Size(1166, 330);
            this.grid.TabIndex = 30;
            this.grid.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.grid.ContextMenuStrip = this.cms_gridMenu;
            this.grid.RowTemplate.Height = 21;
            this.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.RowHeaderSelect;
            this.grid.CellBeginEdit += new System.Windows.Forms.DataGridViewCellCancelEventHandler(this.grid_CellBeginEdit);
            this.grid.CellClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.grid_CellClick);
            this.grid.CellEndEdit += new System.Windows.Forms.DataGridViewCellEventHandler(this.grid_CellEndEdit);
            this.grid.CellEnter += new System.Windows.Forms.DataGridViewCellEventHandler(this.grid_CellEnter);
            this.grid.CellFormatting += new System.Windows.Forms.DataGridViewCellFormattingEventHandler(this.grid_CellFormatting);
            this.grid.CellValidating += new System.Windows.Forms.DataGridViewCellValidatingEventHandler(this.grid_CellValidating);
            this.grid.EditingControlShowing += new System.Windows.Forms.DataGridViewEditingControlShowingEventHandler(this.grid_EditingControlShowing);
            this.grid.RowsAdded += new System.Windows.Forms.DataGridViewRowsAddedEventHandler(this.grid_RowsAdded);
            this.grid.UserDeletingRow += new System.Windows.Forms.DataGridViewRowCancelEventHandler(this.grid_UserDeletingRow);
            this.grid.KeyDown += new System.Windows.Forms.KeyEventHandler(this.grid_KeyDown);
            // label15
            this.label15.Location = new System.Drawing.Point(590, 598);
            this.label15.Name = "label15";
            this.label15.Size = new System.Drawing.Size(80, 19);
            this.label15.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label15.Text = "税抜合計";
            // tbx_TotalTax
            this.tbx_TotalTax.Location = new System.Drawing.Point(673, 598);
            this.tbx_TotalTax.Name = "tbx_TotalTax";
            this.tbx_TotalTax.Size = new System.Drawing.Size(150, 19);
            this.tbx_TotalTax.TabIndex = 31;
            this.tbx_TotalTax.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.tbx_TotalTax.ReadOnly = true;
            this.tbx_TotalTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // txb_Amount_Hidde
            this.txb_Amount_Hidde.Location = new System.Drawing.Point(830, 598);
            this.txb_Amount_Hidde.Name = "txb_Amount_Hidde";
            this.txb_Amount_Hidde.Size = new System.Drawing.Size(100, 19);
            this.txb_Amount_Hidde.TabIndex = 32;
            this.txb_Amount_Hidde.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.txb_Amount_Hidde.ReadOnly = true;
            this.txb_Amount_Hidde.Visible = false;
            // label18
            this.label18.Location = new System.Drawing.Point(935, 598);
            this.label18.Name = "label18";
            this.label18.Size = new System.Drawing.Size(80, 19);
            this.label18.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label18.Text = "合計";
            // tbx_TotalAmount
            this.tbx_TotalAmount.Location = new System.Drawing.Point(1028, 598);
            this.tbx_TotalAmount.Name = "tbx_TotalAmount";
            this.tbx_TotalAmount.Size = new System.Drawing.Size(150, 19);
            this.tbx_TotalAmount.TabIndex = 33;
            this.tbx_TotalAmount.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.tbx_TotalAmount.ReadOnly = true;
            this.tbx_TotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // button1
            this.button1.Location = new System.Drawing.Point(12, 628);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(100, 30);
            this.button1.TabIndex = 34;
            this.button1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Visible = false;
            this.button1.Text = "サンプル";
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // btn_Registration
            this.btn_Registration.Location = new System.Drawing.Point(962, 628);
            this.btn_Registration.Name = "btn_Registration";
            this.btn_Registration.Size = new System.Drawing.Size(100, 30);
            this.btn_Registration.TabIndex = 35;
            this.btn_Registration.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btn_Registration.UseVisualStyleBackColor = true;
            this.btn_Registration.Text = "登録";
            this.btn_Registration.Click += new System.EventHandler(this.btn_Registration_Click);
            // btn_Cancel
            this.btn_Cancel.Location = new System.Drawing.Point(1078, 628);
            this.btn_Cancel.Name = "btn_Cancel";
            this.btn_Cancel.Size = new System.Drawing.Size(100, 30);
            this.btn_Cancel.TabIndex = 36;
            this.btn_Cancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btn_Cancel.UseVisualStyleBackColor = true;
            this.btn_Cancel.Text = "閉じる";
            this.btn_Cancel.Click += new System.EventHandler(this.btn_Cancel_Click);
            // cms_gridMenu
            this.cms_gridMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItem1,
            this.toolStripMenuItem2});
            this.cms_gridMenu.Name = "cms_gridMenu";
            this.cms_gridMenu.Size = new System.Drawing.Size(113, 48);
            // toolStripMenuItem1
            this.toolStripMenuItem1.Name = "toolStripMenuItem1";
            this.toolStripMenuItem1.Size = new System.Drawing.Size(112, 22);
            this.toolStripMenuItem1.Text = "コピー";
            // toolStripMenuItem2
            this.toolStripMenuItem2.Name = "toolStripMenuItem2";
            this.toolStripMenuItem2.Size = new System.Drawing.Size(112, 22);
            this.toolStripMenuItem2.Text = "貼り付け";
            // clm_InstructionsNumber
            this.clm_InstructionsNumber.HeaderText = "指示書番号";
            this.clm_InstructionsNumber.Name = "clm_InstructionsNumber";
            this.clm_InstructionsNumber.Width = 90;
            // clm_Detail
            this.clm_Detail.HeaderText = "詳細";
            this.clm_Detail.Name = "clm_Detail";
            this.clm_Detail.Width = 150;
            this.clm_Detail.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox;
            // clm_ModelName
            this.clm_ModelName.HeaderText = "品名・型式";
            this.clm_ModelName.Name = "clm_ModelName";
            this.clm_ModelName.Width = 300;
            this.clm_ModelName.MaxInputLength = 60;
            // clm_Quantity
            this.clm_Quantity.HeaderText = "数量";
            this.clm_Quantity.Name = "clm_Quantity";
            this.clm_Quantity.Width = 60;
            this.clm_Quantity.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            // clm_Unit
            this.clm_Unit.HeaderText = "単位";
            this.clm_Unit.Name = "clm_Unit";
            this.clm_Unit.Width = 60;
            this.clm_Unit.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox;
            // clm_UnitPrice
            this.clm_UnitPrice.HeaderText = "単価";
            this.clm_UnitPrice.Name = "clm_UnitPrice";
            this.clm_UnitPrice.Width = 110;
            this.clm_UnitPrice.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.clm_UnitPrice.DefaultCellStyle.Format = "C2";
            // clm_Amount
            this.clm_Amount.HeaderText = "金額";
            this.clm_Amount.Name = "clm_Amount";
            this.clm_Amount.Width = 110;
            this.clm_Amount.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.clm_Amount.ReadOnly = true;
            // clm_Remarks
            this.clm_Remarks.HeaderText = "備考";
            this.clm_Remarks.Name = "clm_Remarks";
            this.clm_Remarks.Width = 200;
            // SalesInputForm
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btn_Cancel);
            this.Controls.Add(this.btn_Registration);
            this.Controls.Add(this.button1);
            this.Controls.Add(this.tbx_TotalAmount);
            this.Controls.Add(this.label18);
            this.Controls.Add(this.txb_Amount_Hidde);
            this.Controls.Add(this.tbx_TotalTax);
            this.Controls.Add(this.label15);
            this.Controls.Add(this.grid);
            this.Controls.Add(this.txb_Memo);
            this.Controls.Add(this.label8);
            this.Controls.Add(this.sendStatusBox);
            this.Controls.Add(this.grb_RegistrationStatus);
            this.Controls.Add(this.grb_Currency);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.btn_Rate);
            this.Controls.Add(this.tbx_Rate);
            this.Controls.Add(this.label9);
            this.Controls.Add(this.tbx_Discount);
            this.Controls.Add(this.label17);
            this.Controls.Add(this.cmb_TaxationMethod);
            this.Controls.Add(this.label16);
            this.Controls.Add(this.cmb_TaxCategory);
            this.Controls.Add(this.label13);
            this.Controls.Add(this.btn_DatePaymentAuto);
            this.Controls.Add(this.dtp_DatePayment);
            this.Controls.Add(this.label12);
            this.Controls.Add(this.btn_CutoffDateAuto);
            this.Controls.Add(this.dtp_BillingDate);
            this.Controls.Add(this.label11);
            this.Controls.Add(this.dtp_DocumentDate);
            this.Controls.Add(this.label10);
            this.Controls.Add(this.cmb_Sales);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.cmb_Billing);
            this.Controls.Add(this.txb_Billing);
            this.Controls.Add(this.label14);
            this.Controls.Add(this.btn_CustomerDetail);
            this.Controls.Add(this.btn_EstimateVersionRef);
            this.Controls.Add(this.cmb_CustomerName);
            this.Controls.Add(this.tbx_CustomerCode);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.txb_ProcessMemo);
            this.Controls.Add(this.label6);
            this.Controls.Add(this.txb_CostQuoteNo);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.btn_EstimateNum);
            this.Controls.Add(this.tbx_EstimateNum);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.btn_InstructionsNumber);
            this.Controls.Add(this.lbx_InstructionsNumber);
            this.Controls.Add(this.label7);
            this.Controls.Add(this.tbx_SlipNum);
            this.Controls.Add(this.label1);
            this.ClientSize = new System.Drawing.Size(1190, 670);
            this.DataBindings.Add(new System.Windows.Forms.Binding("Location", global::PayMaster.Properties.Settings.Default, "SalesEntryView", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.Location = global::PayMaster.Properties.Settings.Default.SalesEntryView;
            this.Name = "SalesInputForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "売上入力";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.SalesInputForm_FormClosing);
            this.Load += new System.EventHandler(this.SalesInputForm_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.SalesInputForm_KeyDown);
            ((System.ComponentModel.ISupportInitialize)(this.grid)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.grb_Currency.ResumeLayout(false);
            this.grb_Currency.PerformLayout();
            this.grb_RegistrationStatus.ResumeLayout(false);
            this.grb_RegistrationStatus.PerformLayout();
            this.sendStatusBox.ResumeLayout(false);
            this.sendStatusBox.PerformLayout();
            this.cms_gridMenu.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox tbx_SlipNum;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.TextBox lbx_InstructionsNumber;
        private System.Windows.Forms.Button btn_InstructionsNumber;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox tbx_EstimateNum;
        private System.Windows.Forms.Button btn_EstimateNum;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox txb_CostQuoteNo;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.TextBox txb_ProcessMemo;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox tbx_CustomerCode;
        private CommonControlsLib.Controls.CustomComboBox cmb_CustomerName;
        private System.Windows.Forms.Button btn_EstimateVersionRef;
        private System.Windows.Forms.Button btn_CustomerDetail;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.TextBox txb_Billing;
        private CommonControlsLib.Controls.CustomComboBox cmb_Billing;
        private System.Windows.Forms.Label label5;
        private CommonControlsLib.Controls.CustomComboBox cmb_Sales;
        private System.Windows.Forms.Label label10;
        private CommonControlsLib.Controls.CustomDateTimePicker dtp_DocumentDate;
        private System.Windows.Forms.Label label11;
        private CommonControlsLib.Controls.CustomDateTimePicker dtp_BillingDate;
        private System.Windows.Forms.Button btn_CutoffDateAuto;
        private System.Windows.Forms.Label label12;
        private CommonControlsLib.Controls.CustomDateTimePicker dtp_DatePayment;
        private System.Windows.Forms.Button btn_DatePaymentAuto;
        private System.Windows.Forms.Label label13;
        private CommonControlsLib.Controls.CustomComboBox cmb_TaxCategory;
        private System.Windows.Forms.Label label16;
        private CommonControlsLib.Controls.CustomComboBox cmb_TaxationMethod;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.TextBox tbx_Discount;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.TextBox tbx_Rate;
        private System.Windows.Forms.Button btn_Rate;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.RadioButton rdb_Confirm;
        private System.Windows.Forms.RadioButton rdb_Interim;
        private System.Windows.Forms.GroupBox grb_Currency;
        private System.Windows.Forms.RadioButton rbn_En;
        private System.Windows.Forms.RadioButton rbn_Dol;
        private System.Windows.Forms.GroupBox grb_RegistrationStatus;
        private System.Windows.Forms.RadioButton rbt_Real;
        private System.Windows.Forms.RadioButton rbt_Dummy;
        private System.Windows.Forms.GroupBox sendStatusBox;
        private System.Windows.Forms.RadioButton rbt_Send;
        private System.Windows.Forms.RadioButton rbt_NotSend;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.TextBox txb_Memo;
        private System.Windows.Forms.DataGridView grid;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.TextBox tbx_TotalTax;
        private System.Windows.Forms.TextBox txb_Amount_Hidde;
        private System.Windows.Forms.Label label18;
        private System.Windows.Forms.TextBox tbx_TotalAmount;
        private System.Windows.Forms.Button button1;
        private System.Windows.Forms.Button btn_Registration;
        private System.Windows.Forms.Button btn_Cancel;
        private System.Windows.Forms.ContextMenuStrip cms_gridMenu;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem1;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem2;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_InstructionsNumber;
        private System.Windows.Forms.DataGridViewComboBoxColumn clm_Detail;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_ModelName;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_Quantity;
        private System.Windows.Forms.DataGridViewComboBoxColumn clm_Unit;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_UnitPrice;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_Amount;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_Remarks;
    }
}
