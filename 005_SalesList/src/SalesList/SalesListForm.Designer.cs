namespace SalesList
{
    partial class SalesListForm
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SalesListForm));
            this.label1 = new System.Windows.Forms.Label();
            this.txb_SlipNum = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.txb_EstimatedNum = new System.Windows.Forms.TextBox();
            this.label3 = new System.Windows.Forms.Label();
            this.txb_InstructionsNo = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.tbx_InvoiceNumber = new System.Windows.Forms.TextBox();
            this.label5 = new System.Windows.Forms.Label();
            this.cmb_CustomersData = new CommonControlsLib.Controls.CustomComboBox();
            this.label6 = new System.Windows.Forms.Label();
            this.cmb_SearchPattern = new CommonControlsLib.Controls.CustomComboBox();
            this.label7 = new System.Windows.Forms.Label();
            this.dtp_StartDocumentDate = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.label10 = new System.Windows.Forms.Label();
            this.dtp_EndDocumentDate = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.label8 = new System.Windows.Forms.Label();
            this.dtp_StartCutoffDate = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.label11 = new System.Windows.Forms.Label();
            this.dtp_EndCutoffDate = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.label9 = new System.Windows.Forms.Label();
            this.dtp_StartDateRecovery = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.label12 = new System.Windows.Forms.Label();
            this.dtp_EndDateRecovery = new CommonControlsLib.Controls.CustomDateTimePicker();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.rdb_Confirm = new System.Windows.Forms.RadioButton();
            this.rdb_Interim = new System.Windows.Forms.RadioButton();
            this.rdb_All = new System.Windows.Forms.RadioButton();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.rdb_Pre = new System.Windows.Forms.RadioButton();
            this.rdb_Not = new System.Windows.Forms.RadioButton();
            this.rdb_All2 = new System.Windows.Forms.RadioButton();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.rbd_DeleteInclude = new System.Windows.Forms.RadioButton();
            this.rbd_DeleteNotInclude = new System.Windows.Forms.RadioButton();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.rdb_PrivateVoucher = new System.Windows.Forms.RadioButton();
            this.rdb_NoPrivateVoucher = new System.Windows.Forms.RadioButton();
            this.rdb_AllPrivateVoucher = new System.Windows.Forms.RadioButton();
            this.groupBox5 = new System.Windows.Forms.GroupBox();
            this.rbn_CurrencyEn = new System.Windows.Forms.RadioButton();
            this.rbn_CurrencyDol = new System.Windows.Forms.RadioButton();
            this.rbn_CurrencyAll = new System.Windows.Forms.RadioButton();
            this.groupBox6 = new System.Windows.Forms.GroupBox();
            this.rbt_RegistrationStatus_Real = new System.Windows.Forms.RadioButton();
            this.rbt_RegistrationStatus_Dummy = new System.Windows.Forms.RadioButton();
            this.radioButton1 = new System.Windows.Forms.RadioButton();
            this.groupBox7 = new System.Windows.Forms.GroupBox();
            this.rbt_Send = new System.Windows.Forms.RadioButton();
            this.rbt_NoSend = new System.Windows.Forms.RadioButton();
            this.radioButton2 = new System.Windows.Forms.RadioButton();
            this.groupBox8 = new System.Windows.Forms.GroupBox();
            this.rbn_ChangeA = new System.Windows.Forms.RadioButton();
            this.rbn_ChangeB = new System.Windows.Forms.RadioButton();
            this.btn_Search = new System.Windows.Forms.Button();
            this.btn_Clear = new System.Windows.Forms.Button();
            this.grid_A = new System.Windows.Forms.DataGridView();
            this.grid_B = new System.Windows.Forms.DataGridView();
            this.btn_New = new System.Windows.Forms.Button();
            this.btn_Edit = new System.Windows.Forms.Button();
            this.btn_Delete = new System.Windows.Forms.Button();
            this.btn_InvoicePrint = new System.Windows.Forms.Button();
            this.btn_ListPrint = new System.Windows.Forms.Button();
            this.btn_YayoiExport = new System.Windows.Forms.Button();
            this.btn_ReportMenu = new System.Windows.Forms.Button();
            this.label13 = new System.Windows.Forms.Label();
            this.tbx_TotalAmount = new System.Windows.Forms.TextBox();
            this.btn_Cancel = new System.Windows.Forms.Button();
            this.clm_A_Check = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.clm_A_SlipNum = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_ClaimNo = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_DeliveryNo = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_EstimateNum = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_CustomerName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_Billing_Name = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_ProductName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_Sales = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_Amount = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_DocumentDate = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_Billing = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_RecoveryType = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_BillingDate = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_PaymentDate = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_TaxationMethod = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_TaxCategory = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_UnitTax = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_A_Billing_Code = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_SendStatus = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_ValidFlag = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_CurrencyFlag = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_ExchangeRate = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_UnitPriceDol = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clm_B_Amount = new System.Windows.Forms.DataGridViewTextBoxColumn();
            ((System.ComponentModel.ISupportInitialize)(this.grid_A)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grid_B)).BeginInit();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.groupBox4.SuspendLayout();
            this.groupBox5.SuspendLayout();
            this.groupBox6.SuspendLayout();
            this.groupBox7.SuspendLayout();
            this.groupBox8.SuspendLayout();
            this.SuspendLayout();
            // label1
            this.label1.Location = new System.Drawing.Point(12, 12);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(80, 19);
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label1.Text = "伝票番号";
            // txb_SlipNum
            this.txb_SlipNum.Location = new System.Drawing.Point(95, 12);
            this.txb_SlipNum.Name = "txb_SlipNum";
            this.txb_SlipNum.Size = new System.Drawing.Size(100, 19);
            this.txb_SlipNum.TabIndex = 1;
            // label2
            this.label2.Location = new System.Drawing.Point(210, 12);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(80, 19);
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label2.Text = "見積番号";
            // txb_EstimatedNum
            this.txb_EstimatedNum.Location = new System.Drawing.Point(290, 12);
            this.txb_EstimatedNum.Name = "txb_EstimatedNum";
            this.txb_EstimatedNum.Size = new System.Drawing.Size(120, 19);
            this.txb_EstimatedNum.TabIndex = 2;
            // label3
            this.label3.Location = new System.Drawing.Point(425, 12);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(80, 19);
            this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label3.Text = "指示書番号";
            // txb_InstructionsNo
            this.txb_InstructionsNo.Location = new System.Drawing.Point(505, 12);
            this.txb_InstructionsNo.Name = "txb_InstructionsNo";
            this.txb_InstructionsNo.Size = new System.Drawing.Size(120, 19);
            this.txb_InstructionsNo.TabIndex = 3;
            // label4
            this.label4.Location = new System.Drawing.Point(640, 12);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(80, 19);
            this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label4.Text = "請求書番号";
            // tbx_InvoiceNumber
            this.tbx_InvoiceNumber.Location = new System.Drawing.Point(720, 12);
            this.tbx_InvoiceNumber.Name = "tbx_InvoiceNumber";
            this.tbx_InvoiceNumber.Size = new System.Drawing.Size(100, 19);
            this.tbx_InvoiceNumber.TabIndex = 4;
            // label5
            this.label5.Location = new System.Drawing.Point(12, 38);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(80, 19);
            this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label5.Text = "請求先";
            // cmb_CustomersData
            this.cmb_CustomersData.Location = new System.Drawing.Point(95, 38);
            this.cmb_CustomersData.Name = "cmb_CustomersData";
            this.cmb_CustomersData.Size = new System.Drawing.Size(315, 20);
            this.cmb_CustomersData.TabIndex = 5;
            this.cmb_CustomersData.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmb_CustomersData.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cmb_CustomersData.DisplayMember = "Name";
            this.cmb_CustomersData.ValueMember = "Id";
            // label6
            this.label6.Location = new System.Drawing.Point(425, 38);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(80, 19);
            this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label6.Text = "検索パターン";
            // cmb_SearchPattern
            this.cmb_SearchPattern.Location = new System.Drawing.Point(505, 38);
            this.cmb_SearchPattern.Name = "cmb_SearchPattern";
            this.cmb_SearchPattern.Size = new System.Drawing.Size(315, 20);
            this.cmb_SearchPattern.TabIndex = 6;
            this.cmb_SearchPattern.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmb_SearchPattern.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cmb_SearchPattern.DisplayMember = "Name";
            this.cmb_SearchPattern.ValueMember = "Id";
            this.cmb_SearchPattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmb_SearchPattern.SelectionChangeCommitted += new System.EventHandler(this.cmb_SearchPattern_SelectionChangeCommitted);
            // label7
            this.label7.Location = new System.Drawing.Point(12, 64);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(80, 19);
            this.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label7.Text = "納品書発行日";
            // dtp_StartDocumentDate
            this.dtp_StartDocumentDate.Location = new System.Drawing.Point(95, 64);
            this.dtp_StartDocumentDate.Name = "dtp_StartDocumentDate";
            this.dtp_StartDocumentDate.Size = new System.Drawing.Size(150, 19);
            this.dtp_StartDocumentDate.TabIndex = 7;
            this.dtp_StartDocumentDate.NullValueSupport = true;
            // label10
            this.label10.Location = new System.Drawing.Point(250, 64);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(20, 19);
            this.label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label10.Text = "～";
            // dtp_EndDocumentDate
            this.dtp_EndDocumentDate.Location = new System.Drawing.Point(270, 64);
            this.dtp_EndDocumentDate.Name = "dtp_EndDocumentDate";
            this.dtp_EndDocumentDate.Size = new System.Drawing.Size(150, 19);
            this.dtp_EndDocumentDate.TabIndex = 8;
            this.dtp_EndDocumentDate.NullValueSupport = true;
            // label8
            this.label8.Location = new System.Drawing.Point(12, 90);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(80, 19);
            this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label8.Text = "請求日";
            // dtp_StartCutoffDate
            this.dtp_StartCutoffDate.Location = new System.Drawing.Point(95, 90);
            this.dtp_StartCutoffDate.Name = "dtp_StartCutoffDate";
            this.dtp_StartCutoffDate.Size = new System.Drawing.Size(150, 19);
            this.dtp_StartCutoffDate.TabIndex = 9;
            this.dtp_StartCutoffDate.NullValueSupport = true;
            // label11
            this.label11.Location = new System.Drawing.Point(250, 90);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(20, 19);
            this.label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label11.Text = "～";
            // dtp_EndCutoffDate
            this.dtp_EndCutoffDate.Location = new System.Drawing.Point(270, 90);
            this.dtp_EndCutoffDate.Name = "dtp_EndCutoffDate";
            this.dtp_EndCutoffDate.Size = new System.Drawing.Size(150, 19);
            this.dtp_EndCutoffDate.TabIndex = 10;
            this.dtp_EndCutoffDate.NullValueSupport = true;
            // label9
            this.label9.Location = new System.Drawing.Point(12, 116);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(80, 19);
            this.label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label9.Text = "入金予定日";
            // dtp_StartDateRecovery
            this.dtp_StartDateRecovery.Location = new System.Drawing.Point(95, 116);
            this.dtp_StartDateRecovery.Name = "dtp_StartDateRecovery";
            this.dtp_StartDateRecovery.Size = new System.Drawing.Size(150, 19);
            this.dtp_StartDateRecovery.TabIndex = 11;
            this.dtp_StartDateRecovery.NullValueSupport = true;
            // label12
            this.label12.Location = new System.Drawing.Point(250, 116);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(20, 19);
            this.label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label12.Text = "～";
            // dtp_EndDateRecovery
            this.dtp_EndDateRecovery.Location = new System.Drawing.Point(270, 116);
            this.dtp_EndDateRecovery.Name = "dtp_EndDateRecovery";
            this.dtp_EndDateRecovery.Size = new System.Drawing.Size(150, 19);
            this.dtp_EndDateRecovery.TabIndex = 12;
            this.dtp_EndDateRecovery.NullValueSupport = true;
            // groupBox1
            this.groupBox1.Controls.Add(this.rdb_Confirm);
            this.groupBox1.Controls.Add(this.rdb_Interim);
            this.groupBox1.Controls.Add(this.rdb_All);
            this.groupBox1.Location = new System.Drawing.Point(440, 60);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(200, 42);
            this.groupBox1.TabIndex = 13;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "納品書";
            // rdb_Confirm
            this.rdb_Confirm.Location = new System.Drawing.Point(8, 17);
            this.rdb_Confirm.Name = "rdb_Confirm";
            this.rdb_Confirm.Size = new System.Drawing.Size(47, 16);
            this.rdb_Confirm.TabIndex = 0;
            this.rdb_Confirm.AutoSize = true;
            this.rdb_Confirm.Text = "確定";
            // rdb_Interim
            this.rdb_Interim.Location = new System.Drawing.Point(61, 17);
            this.rdb_Interim.Name = "rdb_Interim";
            this.rdb_Interim.Size = new System.Drawing.Size(71, 16);
            this.rdb_Interim.TabIndex = 1;
            this.rdb_Interim.AutoSize = true;
            this.rdb_Interim.Text = "一時保存";
            // rdb_All
            this.rdb_All.Location = new System.Drawing.Point(138, 17);
            this.rdb_All.Name = "rdb_All";
            this.rdb_All.Size = new System.Drawing.Size(47, 16);
            this.rdb_All.TabIndex = 2;
            this.rdb_All.AutoSize = true;
            this.rdb_All.Text = "全て";
            // groupBox2
            this.groupBox2.Controls.Add(this.rdb_Pre);
            this.groupBox2.Controls.Add(this.rdb_Not);
            this.groupBox2.Controls.Add(this.rdb_All2);
            this.groupBox2.Location = new System.Drawing.Point(646, 60);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(174, 42);
            this.groupBox2.TabIndex = 14;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "請求書発行";
            // rdb_Pre
            this.rdb_Pre.Location = new System.Drawing.Point(8, 17);
            this.rdb_Pre.Name = "rdb_Pre";
            this.rdb_Pre.Size = new System.Drawing.Size(35, 16);
            this.rdb_Pre.TabIndex = 0;
            this.rdb_Pre.AutoSize = true;
            this.rdb_Pre.Text = "済";
            // rdb_Not
            this.rdb_Not.Location = new System.Drawing.Point(49, 17);
            this.rdb_Not.Name = "rdb_Not";
            this.rdb_Not.Size = new System.Drawing.Size(35, 16);
            this.rdb_Not.TabIndex = 1;
            this.rdb_Not.AutoSize = true;
            this.rdb_Not.Text = "未";
            // rdb_All2
            this.rdb_All2.Location = new System.Drawing.Point(90, 17);
            this.rdb_All2.Name = "rdb_All2";
            this.rdb_All2.Size = new System.Drawing.Size(47, 16);
            this.rdb_All2.TabIndex = 2;
            this.rdb_All2.AutoSize = true;
            this.rdb_All2.Text = "全て";
            // groupBox3
            this.groupBox3.Controls.Add(this.rbd_DeleteInclude);
            this.groupBox3.Controls.Add(this.rbd_DeleteNotInclude);
            this.groupBox3.Location = new System.Drawing.Point(826, 60);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(150, 42);
            this.groupBox3.TabIndex = 15;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "削除";
            // rbd_DeleteInclude
            this.rbd_DeleteInclude.Location = new System.Drawing.Point(8, 17);
            this.rbd_DeleteInclude.Name = "rbd_DeleteInclude";
            this.rbd_DeleteInclude.Size = new System.Drawing.Size(47, 16);
            this.rbd_DeleteInclude.TabIndex = 0;
            this.rbd_DeleteInclude.AutoSize = true;
            this.rbd_DeleteInclude.Text = "含む";
            // rbd_DeleteNotInclude
            this.rbd_DeleteNotInclude.Location = new System.Drawing.Point(61, 17);
            this.rbd_DeleteNotInclude.Name = "rbd_DeleteNotInclude";
            this.rbd_DeleteNotInclude.Size = new System.Drawing.Size(71, 16);
            this.rbd_DeleteNotInclude.TabIndex = 1;
            this.rbd_DeleteNotInclude.AutoSize = true;
            this.rbd_DeleteNotInclude.Text = "含まない";
            // groupBox4
            this.groupBox4.Controls.Add(this.rdb_PrivateVoucher);
            this.groupBox4.Controls.Add(this.rdb_NoPrivateVoucher);
            this.groupBox4.Controls.Add(this.rdb_AllPrivateVoucher);
            this.groupBox4.Location = new System.Drawing.Point(440, 106);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(230, 42);
            this.groupBox4.TabIndex = 16;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "専用伝票";
            // rdb_PrivateVoucher
            this.rdb_PrivateVoucher.Location = new System.Drawing.Point(8, 17);
            this.rdb_PrivateVoucher.Name = "rdb_PrivateVoucher";
            this.rdb_PrivateVoucher.Size = new System.Drawing.Size(47, 16);
            this.rdb_PrivateVoucher.TabIndex = 0;
            this.rdb_PrivateVoucher.AutoSize = true;
            this.rdb_PrivateVoucher.Text = "専用";
            // rdb_NoPrivateVoucher
            this.rdb_NoPrivateVoucher.Location = new System.Drawing.Point(61, 17);
            this.rdb_NoPrivateVoucher.Name = "rdb_NoPrivateVoucher";
            this.rdb_NoPrivateVoucher.Size = new System.Drawing.Size(71, 16);
            this.rdb_NoPrivateVoucher.TabIndex = 1;
            this.rdb_NoPrivateVoucher.AutoSize = true;
            this.rdb_NoPrivateVoucher.Text = "専用以外";
            // rdb_AllPrivateVoucher
            this.rdb_AllPrivateVoucher.Location = new System.Drawing.Point(138, 17);
            this.rdb_AllPrivateVoucher.Name = "rdb_AllPrivateVoucher";
            this.rdb_AllPrivateVoucher.Size = new System.Drawing.Size(47, 16);
            this.rdb_AllPrivateVoucher.TabIndex = 2;
            this.rdb_AllPrivateVoucher.AutoSize = true;
            this.rdb_AllPrivateVoucher.Text = "全て";
            // groupBox5
            this.groupBox5.Controls.Add(this.rbn_CurrencyEn);
            this.groupBox5.Controls.Add(this.rbn_CurrencyDol);
            this.groupBox5.Controls.Add(this.rbn_CurrencyAll);
            this.groupBox5.Location = new System.Drawing.Point(676, 106);
            this.groupBox5.Name = "groupBox5";
            this.groupBox5.Size = new System.Drawing.Size(150, 42);
            this.groupBox5.TabIndex = 17;
            this.groupBox5.TabStop = false;
            this.groupBox5.Text = "通貨";
            // rbn_CurrencyEn
            this.rbn_CurrencyEn.Location = new System.Drawing.Point(8, 17);
            this.rbn_CurrencyEn.Name = "rbn_CurrencyEn";
            this.rbn_CurrencyEn.Size = new System.Drawing.Size(35, 16);
            this.rbn_CurrencyEn.TabIndex = 0;
            this.rbn_CurrencyEn.AutoSize = true;
            this.rbn_CurrencyEn.Text = "円";
            // rbn_CurrencyDol
            this.rbn_CurrencyDol.Location = new System.Drawing.Point(49, 17);
            this.rbn_CurrencyDol.Name = "rbn_CurrencyDol";
            this.rbn_CurrencyDol.Size = new System.Drawing.Size(42, 16);
            this.rbn_CurrencyDol.TabIndex = 1;
            this.rbn_CurrencyDol.AutoSize = true;
            this.rbn_CurrencyDol.Text = "ドル";
            // rbn_CurrencyAll
            this.rbn_CurrencyAll.Location = new System.Drawing.Point(97, 17);
            this.rbn_CurrencyAll.Name = "rbn_CurrencyAll";
            this.rbn_CurrencyAll.Size = new System.Drawing.Size(47, 16);
            this.rbn_CurrencyAll.TabIndex = 2;
            this.rbn_CurrencyAll.AutoSize = true;
            this.rbn_CurrencyAll.Text = "全て";
            // groupBox6
            this.groupBox6.Controls.Add(this.rbt_RegistrationStatus_Real);
            this.groupBox6.Controls.Add(this.rbt_RegistrationStatus_Dummy);
            this.groupBox6.Controls.Add(this.radioButton1);
            this.groupBox6.Location = new System.Drawing.Point(12, 146);
            this.groupBox6.Name = "groupBox6";
            this.groupBox6.Size = new System.Drawing.Size(290, 42);
            this.groupBox6.TabIndex = 18;
            this.groupBox6.TabStop = false;
            this.groupBox6.Text = "登録状態";
            // rbt_RegistrationStatus_Real
            this.rbt_RegistrationStatus_Real.Location = new System.Drawing.Point(8, 17);
            this.rbt_RegistrationStatus_Real.Name = "rbt_RegistrationStatus_Real";
            this.rbt_RegistrationStatus_Real.Size = new System.Drawing.Size(71, 16);
            this.rbt_RegistrationStatus_Real.TabIndex = 0;
            this.rbt_RegistrationStatus_Real.AutoSize = true;
            this.rbt_RegistrationStatus_Real.Text = "原価登録";
            // rbt_RegistrationStatus_Dummy
            this.rbt_RegistrationStatus_Dummy.Location = new System.Drawing.Point(85, 17);
            this.rbt_RegistrationStatus_Dummy.Name = "rbt_RegistrationStatus_Dummy";
            this.rbt_RegistrationStatus_Dummy.Size = new System.Drawing.Size(93, 16);
            this.rbt_RegistrationStatus_Dummy.TabIndex = 1;
            this.rbt_RegistrationStatus_Dummy.AutoSize = true;
            this.rbt_RegistrationStatus_Dummy.Text = "お客様用登録";
            // radioButton1
            this.radioButton1.Location = new System.Drawing.Point(184, 17);
            this.radioButton1.Name = "radioButton1";
            this.radioButton1.Size = new System.Drawing.Size(47, 16);
            this.radioButton1.TabIndex = 2;
            this.radioButton1.AutoSize = true;
            this.radioButton1.Text = "全て";
            // groupBox7
            this.groupBox7.Controls.Add(this.rbt_Send);
            this.groupBox7.Controls.Add(this.rbt_NoSend);
            this.groupBox7.Controls.Add(this.radioButton2);
            this.groupBox7.Location = new System.Drawing.Point(308, 146);
            this.groupBox7.Name = "groupBox7";
            this.groupBox7.Size = new System.Drawing.Size(150, 42);
            this.groupBox7.TabIndex = 19;
            this.groupBox7.TabStop = false;
            this.groupBox7.Text = "送付状態";
            // rbt_Send
            this.rbt_Send.Location = new System.Drawing.Point(8, 17);
            this.rbt_Send.Name = "rbt_Send";
            this.rbt_Send.Size = new System.Drawing.Size(35, 16);
            this.rbt_Send.TabIndex = 0;
            this.rbt_Send.AutoSize = true;
            this.rbt_Send.Text = "◯";
            // rbt_NoSend
            this.rbt_NoSend.Location = new System.Drawing.Point(49, 17);
            this.rbt_NoSend.Name = "rbt_NoSend";
            this.rbt_NoSend.Size = new System.Drawing.Size(35, 16);
            this.rbt_NoSend.TabIndex = 1;
            this.rbt_NoSend.AutoSize = true;
            this.rbt_NoSend.Text = "×";
            // radioButton2
            this.radioButton2.Location = new System.Drawing.Point(90, 17);
            this.radioButton2.Name = "radioButton2";
            this.radioButton2.Size = new System.Drawing.Size(47, 16);
            this.radioButton2.TabIndex = 2;
            this.radioButton2.AutoSize = true;
            this.radioButton2.Text = "全て";
            // groupBox8
            this.groupBox8.Controls.Add(this.rbn_ChangeA);
            this.groupBox8.Controls.Add(this.rbn_ChangeB);
            this.groupBox8.Location = new System.Drawing.Point(464, 152);
            this.groupBox8.Name = "groupBox8";
            this.groupBox8.Size = new System.Drawing.Size(100, 42);
            this.groupBox8.TabIndex = 20;
            this.groupBox8.TabStop = false;
            this.groupBox8.Text = "表示";
            // rbn_ChangeA
            this.rbn_ChangeA.Location = new System.Drawing.Point(8, 17);
            this.rbn_ChangeA.Name = "rbn_ChangeA";
            this.rbn_ChangeA.Size = new System.Drawing.Size(32, 16);
            this.rbn_ChangeA.TabIndex = 0;
            this.rbn_ChangeA.AutoSize = true;
            this.rbn_ChangeA.Checked = true;
            this.rbn_ChangeA.Text = "A";
            this.rbn_ChangeA.CheckedChanged += new System.EventHandler(this.rbn_ChangeA_CheckedChanged);
            // rbn_ChangeB
            this.rbn_ChangeB.Location = new System.Drawing.Point(46, 17);
            this.rbn_ChangeB.Name = "rbn_ChangeB";
            this.rbn_ChangeB.Size = new System.Drawing.Size(32, 16);
            this.rbn_ChangeB.TabIndex = 1;
            this.rbn_ChangeB.AutoSize = true;
            this.rbn_ChangeB.Text = "B";
            this.rbn_ChangeB.CheckedChanged += new System.EventHandler(this.rbn_ChangeB_CheckedChanged);
            // btn_Search
            this.btn_Search.Location = new System.Drawing.Point(1078, 8);
            this.btn_Search.Name = "btn_Search";
            this.btn_Search.Size = new System.Drawing.Size(100, 30);
            this.btn_Search.TabIndex = 21;
            this.btn_Search.UseVisualStyleBackColor = true;
            this.btn_Search.Text = "検索";
            this.btn_Search.Click += new System.EventHandler(this.btn_Search_Click);
            // btn_Clear
            this.btn_Clear.Location = new System.Drawing.Point(1078, 42);
            this.btn_Clear.Name = "btn_Clear";
            this.btn_Clear.Size = new System.Drawing.Size(100, 30);
            this.btn_Clear.TabIndex = 22;
            this.btn_Clear.UseVisualStyleBackColor = true;
            this.btn_Clear.Text = "クリア";
            this.btn_Clear.Click += new System.EventHandler(this.btn_Clear_Click);
            // grid_A
            this.grid_A.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grid_A.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clm_A_Check,
            this.clm_A_SlipNum,
            this.clm_A_ClaimNo,
            this.clm_A_DeliveryNo,
            this.clm_A_EstimateNum,
            this.clm_A_CustomerName,
            this.clm_A_Billing_Name,
            this.clm_A_ProductName,
            this.clm_A_Sales,
            this.clm_A_Amount,
            this.clm_A_DocumentDate,
            this.clm_A_Billing,
            this.clm_A_RecoveryType,
            this.clm_A_BillingDate,
            this.clm_A_PaymentDate,
            this.clm_A_TaxationMethod,
            this.clm_A_TaxCategory,
            this.clm_A_UnitTax,
            this.clm_A_Billing_Code,
            this.clm_SendStatus,
            this.clm_ValidFlag,
            this.clm_CurrencyFlag,
            this.clm_ExchangeRate,
            this.clm_UnitPriceDol});
            this.grid_A.Location = new System.Drawing.Point(12, 200);
            this.grid_A.Name = "grid_A";
            this.grid_A.Size = new System.Drawing.Size(1166, 440);
            this.grid_A.TabIndex = 23;
            this.grid_A.AllowUserToAddRows = false;
            this.grid_A.AllowUserToDeleteRows = false;
            this.grid_A.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.grid_A.RowTemplate.Height = 21;
            this.grid_A.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.grid_A_CellContentClick);
            this.grid_A.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.grid_A_CellValueChanged);
            this.grid_A.DoubleClick += new System.EventHandler(this.grid_A_DoubleClick);
            // grid_B
            this.grid_B.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grid_B.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clm_B_Amount});
            this.grid_B.Location = new System.Drawing.Point(12, 200);
            this.grid_B.Name = "grid_B";
            this.grid_B.Size = new System.Drawing.Size(1166, 440);
            this.grid_B.TabIndex = 24;
            this.grid_B.AllowUserToAddRows = false;
            this.grid_B.AllowUserToDeleteRows = false;
            this.grid_B.ReadOnly = true;
            this.grid_B.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.grid_B.RowTemplate.Height = 21;
            this.grid_B.Visible = false;
            // btn_New
            this.btn_New.Location = new System.Drawing.Point(12, 650);
            this.btn_New.Name = "btn_New";
            this.btn_New.Size = new System.Drawing.Size(110, 30);
            this.btn_New.TabIndex = 25;
            this.btn_New.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btn_New.UseVisualStyleBackColor = true;
            this.btn_New.Text = "新規";
            this.btn_New.Click += new System.EventHandler(this.btn_New_Click);
            // btn_Edit
            this.btn_Edit.Location = new System.Drawing.Point(128, 650);
            this.btn_Edit.Name = "btn_Edit";
            this.btn_Edit.Size = new System.Drawing.Size(110, 30);
            this.btn_Edit.TabIndex = 26;
            this.btn_Edit.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btn_Edit.UseVisualStyleBackColor = true;
            this.btn_Edit.Text = "編集";
            this.btn_Edit.Click += new System.EventHandler(this.btn_Edit_Click);
            // btn_Delete
            this.btn_Delete.Location = new System.Drawing.Point(244, 650);
            this.btn_Delete.Name = "btn_Delete";
            this.btn_Delete.Size = new System.Drawing.Size(110, 30);
            this.btn_Delete.TabIndex = 27;
            this.btn_Delete.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btn_Delete.UseVisualStyleBackColor = true;
            this.btn_Delete.Text = "削除";
            this.btn_Delete.Click += new System.EventHandler(this.btn_Delete_Click);
            // btn_InvoicePrint
            this.btn_InvoicePrint.Location = new System.Drawing.Point(360, 650);
            this.btn_InvoicePrint.Name = "btn_InvoicePrint";
            this.btn_InvoicePrint.Size = new System.Drawing.Size(110, 30);
            this.btn_InvoicePrint.TabIndex = 28;
            this.btn_InvoicePrint.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btn_InvoicePrint.UseVisualStyleBackColor = true;
            this.btn_InvoicePrint.Text = "請求書発行";
            this.btn_InvoicePrint.Click += new System.EventHandler(this.btn_InvoicePrint_Click);
            // btn_ListPrint
            this.btn_ListPrint.Location = new System.Drawing.Point(476, 650);
            this.btn_ListPrint.Name = "btn_ListPrint";
            this.btn_ListPrint.Size = new System.Drawing.Size(110, 30);
            this.btn_ListPrint.TabIndex = 29;
            this.btn_ListPrint.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btn_ListPrint.UseVisualStyleBackColor = true;
            this.btn_ListPrint.Text = "一覧印刷";
            this.btn_ListPrint.Click += new System.EventHandler(this.btn_ListPrint_Click);
            // btn_YayoiExport
            this.btn_YayoiExport.Location = new System.Drawing.Point(592, 650);
            this.btn_YayoiExport.Name = "btn_YayoiExport";
            this.btn_YayoiExport.Size = new System.Drawing.Size(110, 30);
            this.btn_YayoiExport.TabIndex = 30;
            this.btn_YayoiExport.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btn_YayoiExport.UseVisualStyleBackColor = true;
            this.btn_YayoiExport.Text = "弥生エクスポート";
            this.btn_YayoiExport.Click += new System.EventHandler(this.btn_YayoiExport_Click);
            // btn_ReportMenu
            this.btn_ReportMenu.Location = new System.Drawing.Point(708, 650);
            this.btn_ReportMenu.Name = "btn_ReportMenu";
            this.btn_ReportMenu.Size = new System.Drawing.Size(110, 30);
            this.btn_ReportMenu.TabIndex = 31;
            this.btn_ReportMenu.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btn_ReportMenu.UseVisualStyleBackColor = true;
            this.btn_ReportMenu.Text = "帳票メニュー";
            this.btn_ReportMenu.Click += new System.EventHandler(this.btn_ReportMenu_Click);
            // label13
            this.label13.Location = new System.Drawing.Point(830, 656);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(40, 19);
            this.label13.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label13.Text = "合計";
            // tbx_TotalAmount
            this.tbx_TotalAmount.Location = new System.Drawing.Point(872, 656);
            this.tbx_TotalAmount.Name = "tbx_TotalAmount";
            this.tbx_TotalAmount.Size = new System.Drawing.Size(180, 19);
            this.tbx_TotalAmount.TabIndex = 32;
            this.tbx_TotalAmount.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.tbx_TotalAmount.ReadOnly = true;
            this.tbx_TotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // btn_Cancel
            this.btn_Cancel.Location = new System.Drawing.Point(1068, 650);
            this.btn_Cancel.Name = "btn_Cancel";
            this.btn_Cancel.Size = new System.Drawing.Size(110, 30);
            this.btn_Cancel.TabIndex = 33;
            this.btn_Cancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btn_Cancel.UseVisualStyleBackColor = true;
            this.btn_Cancel.Text = "閉じる";
            this.btn_Cancel.Click += new System.EventHandler(this.btn_Cancel_Click);
            // clm_A_Check
            this.clm_A_Check.HeaderText = "";
            this.clm_A_Check.Name = "clm_A_Check";
            this.clm_A_Check.Width = 30;
            // clm_A_SlipNum
            this.clm_A_SlipNum.HeaderText = "伝票番号";
            this.clm_A_SlipNum.Name = "clm_A_SlipNum";
            this.clm_A_SlipNum.Width = 70;
            this.clm_A_SlipNum.ReadOnly = true;
            // clm_A_ClaimNo
            this.clm_A_ClaimNo.HeaderText = "請求書番号";
            this.clm_A_ClaimNo.Name = "clm_A_ClaimNo";
            this.clm_A_ClaimNo.Width = 80;
            this.clm_A_ClaimNo.ReadOnly = true;
            // clm_A_DeliveryNo
            this.clm_A_DeliveryNo.HeaderText = "納品書番号";
            this.clm_A_DeliveryNo.Name = "clm_A_DeliveryNo";
            this.clm_A_DeliveryNo.Width = 80;
            this.clm_A_DeliveryNo.ReadOnly = true;
            // clm_A_EstimateNum
            this.clm_A_EstimateNum.HeaderText = "見積番号";
            this.clm_A_EstimateNum.Name = "clm_A_EstimateNum";
            this.clm_A_EstimateNum.Width = 80;
            this.clm_A_EstimateNum.ReadOnly = true;
            // clm_A_CustomerName
            this.clm_A_CustomerName.HeaderText = "顧客名";
            this.clm_A_CustomerName.Name = "clm_A_CustomerName";
            this.clm_A_CustomerName.Width = 150;
            this.clm_A_CustomerName.ReadOnly = true;
            // clm_A_Billing_Name
            this.clm_A_Billing_Name.HeaderText = "請求先名";
            this.clm_A_Billing_Name.Name = "clm_A_Billing_Name";
            this.clm_A_Billing_Name.Width = 150;
            this.clm_A_Billing_Name.ReadOnly = true;
            // clm_A_ProductName
            this.clm_A_ProductName.HeaderText = "品名";
            this.clm_A_ProductName.Name = "clm_A_ProductName";
            this.clm_A_ProductName.Width = 150;
            this.clm_A_ProductName.ReadOnly = true;
            // clm_A_Sales
            this.clm_A_Sales.HeaderText = "営業担当";
            this.clm_A_Sales.Name = "clm_A_Sales";
            this.clm_A_Sales.Width = 80;
            this.clm_A_Sales.ReadOnly = true;
            // clm_A_Amount
            this.clm_A_Amount.HeaderText = "金額";
            this.clm_A_Amount.Name = "clm_A_Amount";
            this.clm_A_Amount.Width = 100;
            this.clm_A_Amount.ReadOnly = true;
            this.clm_A_Amount.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            // clm_A_DocumentDate
            this.clm_A_DocumentDate.HeaderText = "納品書発行日";
            this.clm_A_DocumentDate.Name = "clm_A_DocumentDate";
            this.clm_A_DocumentDate.Width = 90;
            this.clm_A_DocumentDate.ReadOnly = true;
            // clm_A_Billing
            this.clm_A_Billing.HeaderText = "請求書";
            this.clm_A_Billing.Name = "clm_A_Billing";
            this.clm_A_Billing.Width = 50;
            this.clm_A_Billing.ReadOnly = true;
            // clm_A_RecoveryType
            this.clm_A_RecoveryType.HeaderText = "回収種別";
            this.clm_A_RecoveryType.Name = "clm_A_RecoveryType";
            this.clm_A_RecoveryType.Width = 80;
            this.clm_A_RecoveryType.ReadOnly = true;
            // clm_A_BillingDate
            this.clm_A_BillingDate.HeaderText = "請求日";
            this.clm_A_BillingDate.Name = "clm_A_BillingDate";
            this.clm_A_BillingDate.Width = 90;
            this.clm_A_BillingDate.ReadOnly = true;
            this.clm_A_BillingDate.DefaultCellStyle.Format = "d";
            // clm_A_PaymentDate
            this.clm_A_PaymentDate.HeaderText = "入金予定日";
            this.clm_A_PaymentDate.Name = "clm_A_PaymentDate";
            this.clm_A_PaymentDate.Width = 90;
            this.clm_A_PaymentDate.ReadOnly = true;
            this.clm_A_PaymentDate.DefaultCellStyle.Format = "d";
            // clm_A_TaxationMethod
            this.clm_A_TaxationMethod.HeaderText = "課税方法";
            this.clm_A_TaxationMethod.Name = "clm_A_TaxationMethod";
            this.clm_A_TaxationMethod.Width = 60;
            this.clm_A_TaxationMethod.ReadOnly = true;
            // clm_A_TaxCategory
            this.clm_A_TaxCategory.HeaderText = "税区分";
            this.clm_A_TaxCategory.Name = "clm_A_TaxCategory";
            this.clm_A_TaxCategory.Width = 60;
            this.clm_A_TaxCategory.ReadOnly = true;
            // clm_A_UnitTax
            this.clm_A_UnitTax.HeaderText = "税込金額";
            this.clm_A_UnitTax.Name = "clm_A_UnitTax";
            this.clm_A_UnitTax.Width = 90;
            this.clm_A_UnitTax.ReadOnly = true;
            // clm_A_Billing_Code
            this.clm_A_Billing_Code.HeaderText = "請求先コード";
            this.clm_A_Billing_Code.Name = "clm_A_Billing_Code";
            this.clm_A_Billing_Code.Width = 80;
            this.clm_A_Billing_Code.ReadOnly = true;
            // clm_SendStatus
            this.clm_SendStatus.HeaderText = "送付状態";
            this.clm_SendStatus.Name = "clm_SendStatus";
            this.clm_SendStatus.Width = 60;
            this.clm_SendStatus.ReadOnly = true;
            // clm_ValidFlag
            this.clm_ValidFlag.HeaderText = "有効フラグ";
            this.clm_ValidFlag.Name = "clm_ValidFlag";
            this.clm_ValidFlag.ReadOnly = true;
            this.clm_ValidFlag.Visible = false;
            // clm_CurrencyFlag
            this.clm_CurrencyFlag.HeaderText = "通貨フラグ";
            this.clm_CurrencyFlag.Name = "clm_CurrencyFlag";
            this.clm_CurrencyFlag.ReadOnly = true;
            this.clm_CurrencyFlag.Visible = false;
            // clm_ExchangeRate
            this.clm_ExchangeRate.HeaderText = "為替レート";
            this.clm_ExchangeRate.Name = "clm_ExchangeRate";
            this.clm_ExchangeRate.ReadOnly = true;
            this.clm_ExchangeRate.Visible = false;
            // clm_UnitPriceDol
            this.clm_UnitPriceDol.HeaderText = "ドル単価";
            this.clm_UnitPriceDol.Name = "clm_UnitPriceDol";
            this.clm_UnitPriceDol.ReadOnly = true;
            this.clm_UnitPriceDol.Visible = false;
            // clm_B_Amount
            this.clm_B_Amount.HeaderText = "金額";
            this.clm_B_Amount.Name = "clm_B_Amount";
            this.clm_B_Amount.Width = 100;
            // SalesListForm
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btn_Cancel);
            this.Controls.Add(this.tbx_TotalAmount);
            this.Controls.Add(this.label13);
            this.Controls.Add(this.btn_ReportMenu);
            this.Controls.Add(this.btn_YayoiExport);
            this.Controls.Add(this.btn_ListPrint);
            this.Controls.Add(this.btn_InvoicePrint);
            this.Controls.Add(this.btn_Delete);
            this.Controls.Add(this.btn_Edit);
            this.Controls.Add(this.btn_New);
            this.Controls.Add(this.grid_B);
            this.Controls.Add(this.grid_A);
            this.Controls.Add(this.btn_Clear);
            this.Controls.Add(this.btn_Search);
            this.Controls.Add(this.groupBox8);
            this.Controls.Add(this.groupBox7);
            this.Controls.Add(this.groupBox6);
            this.Controls.Add(this.groupBox5);
            this.Controls.Add(this.groupBox4);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.dtp_EndDateRecovery);
            this.Controls.Add(this.label12);
            this.Controls.Add(this.dtp_StartDateRecovery);
            this.Controls.Add(this.label9);
            this.Controls.Add(this.dtp_EndCutoffDate);
            this.Controls.Add(this.label11);
            this.Controls.Add(this.dtp_StartCutoffDate);
            this.Controls.Add(this.label8);
            this.Controls.Add(this.dtp_EndDocumentDate);
            this.Controls.Add(this.label10);
            this.Controls.Add(this.dtp_StartDocumentDate);
            this.Controls.Add(this.label7);
            this.Controls.Add(this.cmb_SearchPattern);
            this.Controls.Add(this.label6);
            this.Controls.Add(this.cmb_CustomersData);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.tbx_InvoiceNumber);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.txb_InstructionsNo);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.txb_EstimatedNum);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.txb_SlipNum);
            this.Controls.Add(this.label1);
            this.ClientSize = new System.Drawing.Size(1190, 692);
            this.DataBindings.Add(new System.Windows.Forms.Binding("Location", global::PayMaster.Properties.Settings.Default, "SalesListView", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.Location = global::PayMaster.Properties.Settings.Default.SalesListView;
            this.Name = "SalesListForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "売上一覧";
            this.Load += new System.EventHandler(this.SalesListForm_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.SalesListForm_KeyDown);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.SalesListForm_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.grid_A)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grid_B)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            this.groupBox5.ResumeLayout(false);
            this.groupBox5.PerformLayout();
            this.groupBox6.ResumeLayout(false);
            this.groupBox6.PerformLayout();
            this.groupBox7.ResumeLayout(false);
            this.groupBox7.PerformLayout();
            this.groupBox8.ResumeLayout(false);
            this.groupBox8.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox txb_SlipNum;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox txb_EstimatedNum;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox txb_InstructionsNo;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox tbx_InvoiceNumber;
        private System.Windows.Forms.Label label5;
        private CommonControlsLib.Controls.CustomComboBox cmb_CustomersData;
        private System.Windows.Forms.Label label6;
        private CommonControlsLib.Controls.CustomComboBox cmb_SearchPattern;
        private System.Windows.Forms.Label label7;
        private CommonControlsLib.Controls.CustomDateTimePicker dtp_StartDocumentDate;
        private System.Windows.Forms.Label label10;
        private CommonControlsLib.Controls.CustomDateTimePicker dtp_EndDocumentDate;
        private System.Windows.Forms.Label label8;
        private CommonControlsLib.Controls.CustomDateTimePicker dtp_StartCutoffDate;
        private System.Windows.Forms.Label label11;
        private CommonControlsLib.Controls.CustomDateTimePicker dtp_EndCutoffDate;
        private System.Windows.Forms.Label label9;
        private CommonControlsLib.Controls.CustomDateTimePicker dtp_StartDateRecovery;
        private System.Windows.Forms.Label label12;
        private CommonControlsLib.Controls.CustomDateTimePicker dtp_EndDateRecovery;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.RadioButton rdb_Confirm;
        private System.Windows.Forms.RadioButton rdb_Interim;
        private System.Windows.Forms.RadioButton rdb_All;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.RadioButton rdb_Pre;
        private System.Windows.Forms.RadioButton rdb_Not;
        private System.Windows.Forms.RadioButton rdb_All2;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.RadioButton rbd_DeleteInclude;
        private System.Windows.Forms.RadioButton rbd_DeleteNotInclude;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.RadioButton rdb_PrivateVoucher;
        private System.Windows.Forms.RadioButton rdb_NoPrivateVoucher;
        private System.Windows.Forms.RadioButton rdb_AllPrivateVoucher;
        private System.Windows.Forms.GroupBox groupBox5;
        private System.Windows.Forms.RadioButton rbn_CurrencyEn;
        private System.Windows.Forms.RadioButton rbn_CurrencyDol;
        private System.Windows.Forms.RadioButton rbn_CurrencyAll;
        private System.Windows.Forms.GroupBox groupBox6;
        private System.Windows.Forms.RadioButton rbt_RegistrationStatus_Real;
        private System.Windows.Forms.RadioButton rbt_RegistrationStatus_Dummy;
        private System.Windows.Forms.RadioButton radioButton1;
        private System.Windows.Forms.GroupBox groupBox7;
        private System.Windows.Forms.RadioButton rbt_Send;
        private System.Windows.Forms.RadioButton rbt_NoSend;
        private System.Windows.Forms.RadioButton radioButton2;
        private System.Windows.Forms.GroupBox groupBox8;
        private System.Windows.Forms.RadioButton rbn_ChangeA;
        private System.Windows.Forms.RadioButton rbn_ChangeB;
        private System.Windows.Forms.Button btn_Search;
        private System.Windows.Forms.Button btn_Clear;
        private System.Windows.Forms.DataGridView grid_A;
        private System.Windows.Forms.DataGridView grid_B;
        private System.Windows.Forms.Button btn_New;
        private System.Windows.Forms.Button btn_Edit;
        private System.Windows.Forms.Button btn_Delete;
        private System.Windows.Forms.Button btn_InvoicePrint;
        private System.Windows.Forms.Button btn_ListPrint;
        private System.Windows.Forms.Button btn_YayoiExport;
        private System.Windows.Forms.Button btn_ReportMenu;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.TextBox tbx_TotalAmount;
        private System.Windows.Forms.Button btn_Cancel;
        private System.Windows.Forms.DataGridViewCheckBoxColumn clm_A_Check;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_SlipNum;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_ClaimNo;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_DeliveryNo;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_EstimateNum;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_CustomerName;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_Billing_Name;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_ProductName;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_Sales;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_Amount;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_DocumentDate;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_Billing;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_RecoveryType;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_BillingDate;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_PaymentDate;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_TaxationMethod;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_TaxCategory;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_UnitTax;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_A_Billing_Code;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_SendStatus;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_ValidFlag;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_CurrencyFlag;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_ExchangeRate;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_UnitPriceDol;
        private System.Windows.Forms.DataGridViewTextBoxColumn clm_B_Amount;
    }
}
