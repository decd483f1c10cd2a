namespace ProcessDirective.SubWindow
{
    partial class QuoteDataReferenceForm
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(QuoteDataReferenceForm));
            this.button1 = new System.Windows.Forms.Button();
            this.button2 = new System.Windows.Forms.Button();
            this.web_View = new System.Windows.Forms.WebBrowser();
            this.button3 = new System.Windows.Forms.Button();
            this.pic_AllLogin = new System.Windows.Forms.PictureBox();
            ((System.ComponentModel.ISupportInitialize)(this.pic_AllLogin)).BeginInit();
            this.SuspendLayout();
            // 
            // button1
            // 
            this.button1.Location = new System.Drawing.Point(16, 372);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(92, 28);
            this.button1.TabIndex = 5;
            this.button1.Text = "button1";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Visible = false;
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // 
            // button2
            // 
            this.button2.Location = new System.Drawing.Point(114, 372);
            this.button2.Name = "button2";
            this.button2.Size = new System.Drawing.Size(92, 28);
            this.button2.TabIndex = 6;
            this.button2.Text = "button2";
            this.button2.UseVisualStyleBackColor = true;
            this.button2.Visible = false;
            // 
            // web_View
            // 
            this.web_View.Dock = System.Windows.Forms.DockStyle.Fill;
            this.web_View.Location = new System.Drawing.Point(0, 0);
            this.web_View.MinimumSize = new System.Drawing.Size(20, 20);
            this.web_View.Name = "web_View";
            this.web_View.Size = new System.Drawing.Size(1018, 712);
            this.web_View.TabIndex = 7;
            this.web_View.Visible = false;
            this.web_View.Navigating += new System.Windows.Forms.WebBrowserNavigatingEventHandler(this.web_View_Navigating);
            this.web_View.DocumentCompleted += new System.Windows.Forms.WebBrowserDocumentCompletedEventHandler(this.web_View_DocumentCompleted);
            // 
            // button3
            // 
            this.button3.Location = new System.Drawing.Point(368, 73);
            this.button3.Name = "button3";
            this.button3.Size = new System.Drawing.Size(75, 23);
            this.button3.TabIndex = 9;
            this.button3.Text = "button3";
            this.button3.UseVisualStyleBackColor = true;
            this.button3.Visible = false;
            this.button3.Click += new System.EventHandler(this.button3_Click);
            // 
            // pic_AllLogin
            // 
            this.pic_AllLogin.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pic_AllLogin.Image = global::ProcessDirective.Properties.Resources.alnerix;
            this.pic_AllLogin.Location = new System.Drawing.Point(0, 0);
            this.pic_AllLogin.Name = "pic_AllLogin";
            this.pic_AllLogin.Size = new System.Drawing.Size(1018, 712);
            this.pic_AllLogin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.pic_AllLogin.TabIndex = 10;
            this.pic_AllLogin.TabStop = false;
            // 
            // QuoteDataReferenceForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.LightBlue;
            this.ClientSize = new System.Drawing.Size(1018, 712);
            this.Controls.Add(this.pic_AllLogin);
            this.Controls.Add(this.button3);
            this.Controls.Add(this.button2);
            this.Controls.Add(this.button1);
            this.Controls.Add(this.web_View);
            this.DataBindings.Add(new System.Windows.Forms.Binding("Location", global::ProcessDirective.Properties.Settings.Default, "QuoteDataReferenceForm", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Location = global::ProcessDirective.Properties.Settings.Default.QuoteDataReferenceForm;
            this.MinimizeBox = false;
            this.Name = "QuoteDataReferenceForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "見積書データ参照";
            this.Load += new System.EventHandler(this.QuoteDataReferenceForm_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.QuoteDataReferenceForm_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.pic_AllLogin)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Button button1;
        private System.Windows.Forms.Button button2;
        private System.Windows.Forms.WebBrowser web_View;
        private System.Windows.Forms.Button button3;
        private System.Windows.Forms.PictureBox pic_AllLogin;
    }
}
