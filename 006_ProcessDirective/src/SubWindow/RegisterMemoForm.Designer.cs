namespace ProcessDirective.SubWindow
{
    partial class RegisterMemoForm
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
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
        /// デザイナ サポートに必要なメソッドです。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RegisterMemoForm));
            this.btnOK = new System.Windows.Forms.Button();
            this.btnCnacel = new System.Windows.Forms.Button();
            this.label1 = new System.Windows.Forms.Label();
            this.LblTitle = new System.Windows.Forms.Label();
            this.customGroupBox2 = new CommonControlsLib.Controls.CustomGroupBox();
            this.txtMemo = new System.Windows.Forms.TextBox();
            this.customGroupBox2.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnOK
            // 
            this.btnOK.Location = new System.Drawing.Point(122, 231);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(110, 40);
            this.btnOK.TabIndex = 13;
            this.btnOK.Text = "OK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // btnCnacel
            // 
            this.btnCnacel.Location = new System.Drawing.Point(309, 231);
            this.btnCnacel.Name = "btnCnacel";
            this.btnCnacel.Size = new System.Drawing.Size(110, 38);
            this.btnCnacel.TabIndex = 14;
            this.btnCnacel.Text = "キャンセル";
            this.btnCnacel.UseVisualStyleBackColor = true;
            this.btnCnacel.Click += new System.EventHandler(this.btnCnacel_Click);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(16, 53);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(282, 12);
            this.label1.TabIndex = 15;
            this.label1.Text = "売上入力時に注意事項、指示内容等を入力してください。";
            // 
            // LblTitle
            // 
            this.LblTitle.Font = new System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.LblTitle.ForeColor = System.Drawing.Color.White;
            this.LblTitle.Image = ((System.Drawing.Image)(resources.GetObject("LblTitle.Image")));
            this.LblTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.LblTitle.Location = new System.Drawing.Point(6, 9);
            this.LblTitle.Margin = new System.Windows.Forms.Padding(0);
            this.LblTitle.Name = "LblTitle";
            this.LblTitle.Size = new System.Drawing.Size(538, 34);
            this.LblTitle.TabIndex = 12;
            this.LblTitle.Text = "売上入力連絡用メモ";
            this.LblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // customGroupBox2
            // 
            this.customGroupBox2.Controls.Add(this.txtMemo);
            this.customGroupBox2.Location = new System.Drawing.Point(12, 68);
            this.customGroupBox2.Name = "customGroupBox2";
            this.customGroupBox2.Size = new System.Drawing.Size(532, 157);
            this.customGroupBox2.TabIndex = 11;
            this.customGroupBox2.TabStop = false;
            // 
            // txtMemo
            // 
            this.txtMemo.Location = new System.Drawing.Point(6, 16);
            this.txtMemo.MaxLength = 512;
            this.txtMemo.Multiline = true;
            this.txtMemo.Name = "txtMemo";
            this.txtMemo.Size = new System.Drawing.Size(519, 133);
            this.txtMemo.TabIndex = 0;
            // 
            // RegisterMemoForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.LightBlue;
            this.ClientSize = new System.Drawing.Size(549, 282);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.btnCnacel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.LblTitle);
            this.Controls.Add(this.customGroupBox2);
            this.DataBindings.Add(new System.Windows.Forms.Binding("Location", global::ProcessDirective.Properties.Settings.Default, "RegisterMemoForm", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Location = global::ProcessDirective.Properties.Settings.Default.RegisterMemoForm;
            this.MaximizeBox = false;
            this.Name = "RegisterMemoForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "売上入力連絡用メモ";
            this.Load += new System.EventHandler(this.RegisterMemoForm_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.RegisterMemoForm_FormClosing);
            this.customGroupBox2.ResumeLayout(false);
            this.customGroupBox2.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private CommonControlsLib.Controls.CustomGroupBox customGroupBox2;
        private System.Windows.Forms.Label LblTitle;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.Button btnCnacel;
        private System.Windows.Forms.TextBox txtMemo;
        private System.Windows.Forms.Label label1;
    }
}
