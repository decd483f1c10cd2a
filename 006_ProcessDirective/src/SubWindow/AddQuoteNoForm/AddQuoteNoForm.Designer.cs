namespace ProcessDirective.SubWindow.AddQuoteNoForm
{
  partial class AddQuoteNoForm
  {
    /// <summary>
    /// 必要なデザイナー変数です。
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

    #region Windows フォーム デザイナーで生成されたコード

    /// <summary>
    /// デザイナー サポートに必要なメソッドです。このメソッドの内容を
    /// コード エディターで変更しないでください。
    /// </summary>
    private void InitializeComponent()
    {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(AddQuoteNoForm));
            this.LblTitle = new System.Windows.Forms.Label();
            this.btnCnacel = new System.Windows.Forms.Button();
            this.btnOK = new System.Windows.Forms.Button();
            this.txt_QuoteNo1 = new System.Windows.Forms.TextBox();
            this.txt_QuoteNo2 = new System.Windows.Forms.TextBox();
            this.txt_QuoteNo3 = new System.Windows.Forms.TextBox();
            this.txt_QuoteNo4 = new System.Windows.Forms.TextBox();
            this.btn_QuoteListScreen1 = new System.Windows.Forms.Button();
            this.btn_QuoteListScreen2 = new System.Windows.Forms.Button();
            this.btn_QuoteListScreen3 = new System.Windows.Forms.Button();
            this.btn_QuoteListScreen4 = new System.Windows.Forms.Button();
            this.btn_Clear1 = new System.Windows.Forms.Button();
            this.btn_Clear2 = new System.Windows.Forms.Button();
            this.btn_Clear3 = new System.Windows.Forms.Button();
            this.btn_Clear4 = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // LblTitle
            // 
            this.LblTitle.Font = new System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.LblTitle.ForeColor = System.Drawing.Color.White;
            this.LblTitle.Image = ((System.Drawing.Image)(resources.GetObject("LblTitle.Image")));
            this.LblTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.LblTitle.Location = new System.Drawing.Point(9, 9);
            this.LblTitle.Margin = new System.Windows.Forms.Padding(0);
            this.LblTitle.Name = "LblTitle";
            this.LblTitle.Size = new System.Drawing.Size(386, 34);
            this.LblTitle.TabIndex = 13;
            this.LblTitle.Text = "追加見積書No画面";
            this.LblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnCnacel
            // 
            this.btnCnacel.Location = new System.Drawing.Point(285, 175);
            this.btnCnacel.Name = "btnCnacel";
            this.btnCnacel.Size = new System.Drawing.Size(110, 40);
            this.btnCnacel.TabIndex = 16;
            this.btnCnacel.Text = "キャンセル";
            this.btnCnacel.UseVisualStyleBackColor = true;
            this.btnCnacel.Click += new System.EventHandler(this.btnCnacel_Click);
            // 
            // btnOK
            // 
            this.btnOK.Location = new System.Drawing.Point(169, 175);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(110, 40);
            this.btnOK.TabIndex = 15;
            this.btnOK.Text = "OK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // txt_QuoteNo1
            // 
            this.txt_QuoteNo1.Location = new System.Drawing.Point(22, 49);
            this.txt_QuoteNo1.Name = "txt_QuoteNo1";
            this.txt_QuoteNo1.Size = new System.Drawing.Size(140, 19);
            this.txt_QuoteNo1.TabIndex = 17;
            // 
            // txt_QuoteNo2
            // 
            this.txt_QuoteNo2.Location = new System.Drawing.Point(22, 80);
            this.txt_QuoteNo2.Name = "txt_QuoteNo2";
            this.txt_QuoteNo2.Size = new System.Drawing.Size(140, 19);
            this.txt_QuoteNo2.TabIndex = 18;
            // 
            // txt_QuoteNo3
            // 
            this.txt_QuoteNo3.Location = new System.Drawing.Point(22, 111);
            this.txt_QuoteNo3.Name = "txt_QuoteNo3";
            this.txt_QuoteNo3.Size = new System.Drawing.Size(140, 19);
            this.txt_QuoteNo3.TabIndex = 19;
            // 
            // txt_QuoteNo4
            // 
            this.txt_QuoteNo4.Location = new System.Drawing.Point(22, 142);
            this.txt_QuoteNo4.Name = "txt_QuoteNo4";
            this.txt_QuoteNo4.Size = new System.Drawing.Size(140, 19);
            this.txt_QuoteNo4.TabIndex = 20;
            // 
            // btn_QuoteListScreen1
            // 
            this.btn_QuoteListScreen1.Location = new System.Drawing.Point(179, 46);
            this.btn_QuoteListScreen1.Name = "btn_QuoteListScreen1";
            this.btn_QuoteListScreen1.Size = new System.Drawing.Size(105, 25);
            this.btn_QuoteListScreen1.TabIndex = 22;
            this.btn_QuoteListScreen1.Text = "見積一覧画面";
            this.btn_QuoteListScreen1.UseVisualStyleBackColor = true;
            this.btn_QuoteListScreen1.Click += new System.EventHandler(this.btn_QuoteListScreen_Click);
            // 
            // btn_QuoteListScreen2
            // 
            this.btn_QuoteListScreen2.Location = new System.Drawing.Point(179, 77);
            this.btn_QuoteListScreen2.Name = "btn_QuoteListScreen2";
            this.btn_QuoteListScreen2.Size = new System.Drawing.Size(105, 25);
            this.btn_QuoteListScreen2.TabIndex = 23;
            this.btn_QuoteListScreen2.Text = "見積一覧画面";
            this.btn_QuoteListScreen2.UseVisualStyleBackColor = true;
            this.btn_QuoteListScreen2.Click += new System.EventHandler(this.btn_QuoteListScreen_Click);
            // 
            // btn_QuoteListScreen3
            // 
            this.btn_QuoteListScreen3.Location = new System.Drawing.Point(179, 108);
            this.btn_QuoteListScreen3.Name = "btn_QuoteListScreen3";
            this.btn_QuoteListScreen3.Size = new System.Drawing.Size(105, 25);
            this.btn_QuoteListScreen3.TabIndex = 24;
            this.btn_QuoteListScreen3.Text = "見積一覧画面";
            this.btn_QuoteListScreen3.UseVisualStyleBackColor = true;
            this.btn_QuoteListScreen3.Click += new System.EventHandler(this.btn_QuoteListScreen_Click);
            // 
            // btn_QuoteListScreen4
            // 
            this.btn_QuoteListScreen4.Location = new System.Drawing.Point(179, 139);
            this.btn_QuoteListScreen4.Name = "btn_QuoteListScreen4";
            this.btn_QuoteListScreen4.Size = new System.Drawing.Size(105, 25);
            this.btn_QuoteListScreen4.TabIndex = 25;
            this.btn_QuoteListScreen4.Text = "見積一覧画面";
            this.btn_QuoteListScreen4.UseVisualStyleBackColor = true;
            this.btn_QuoteListScreen4.Click += new System.EventHandler(this.btn_QuoteListScreen_Click);
            // 
            // btn_Clear1
            // 
            this.btn_Clear1.Location = new System.Drawing.Point(290, 46);
            this.btn_Clear1.Name = "btn_Clear1";
            this.btn_Clear1.Size = new System.Drawing.Size(80, 25);
            this.btn_Clear1.TabIndex = 26;
            this.btn_Clear1.Text = "クリアー";
            this.btn_Clear1.UseVisualStyleBackColor = true;
            this.btn_Clear1.Click += new System.EventHandler(this.btn_Clear_Click);
            // 
            // btn_Clear2
            // 
            this.btn_Clear2.Location = new System.Drawing.Point(290, 77);
            this.btn_Clear2.Name = "btn_Clear2";
            this.btn_Clear2.Size = new System.Drawing.Size(80, 25);
            this.btn_Clear2.TabIndex = 27;
            this.btn_Clear2.Text = "クリアー";
            this.btn_Clear2.UseVisualStyleBackColor = true;
            this.btn_Clear2.Click += new System.EventHandler(this.btn_Clear_Click);
            // 
            // btn_Clear3
            // 
            this.btn_Clear3.Location = new System.Drawing.Point(290, 108);
            this.btn_Clear3.Name = "btn_Clear3";
            this.btn_Clear3.Size = new System.Drawing.Size(80, 25);
            this.btn_Clear3.TabIndex = 28;
            this.btn_Clear3.Text = "クリアー";
            this.btn_Clear3.UseVisualStyleBackColor = true;
            this.btn_Clear3.Click += new System.EventHandler(this.btn_Clear_Click);
            // 
            // btn_Clear4
            // 
            this.btn_Clear4.Location = new System.Drawing.Point(290, 139);
            this.btn_Clear4.Name = "btn_Clear4";
            this.btn_Clear4.Size = new System.Drawing.Size(80, 25);
            this.btn_Clear4.TabIndex = 29;
            this.btn_Clear4.Text = "クリアー";
            this.btn_Clear4.UseVisualStyleBackColor = true;
            this.btn_Clear4.Click += new System.EventHandler(this.btn_Clear_Click);
            // 
            // AddQuoteNoForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.LightBlue;
            this.ClientSize = new System.Drawing.Size(401, 227);
            this.Controls.Add(this.btn_Clear4);
            this.Controls.Add(this.btn_Clear3);
            this.Controls.Add(this.btn_Clear2);
            this.Controls.Add(this.btn_Clear1);
            this.Controls.Add(this.btn_QuoteListScreen4);
            this.Controls.Add(this.btn_QuoteListScreen3);
            this.Controls.Add(this.btn_QuoteListScreen2);
            this.Controls.Add(this.btn_QuoteListScreen1);
            this.Controls.Add(this.txt_QuoteNo4);
            this.Controls.Add(this.txt_QuoteNo3);
            this.Controls.Add(this.txt_QuoteNo2);
            this.Controls.Add(this.txt_QuoteNo1);
            this.Controls.Add(this.btnCnacel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.LblTitle);
            this.DataBindings.Add(new System.Windows.Forms.Binding("Location", global::ProcessDirective.Properties.Settings.Default, "AddQuoteNoForm", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Location = global::ProcessDirective.Properties.Settings.Default.AddQuoteNoForm;
            this.MaximizeBox = false;
            this.Name = "AddQuoteNoForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "追加見積書No画面";
            this.Load += new System.EventHandler(this.AddQuoteNoForm_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.AddQuoteNoForm_FormClosed);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.AddQuoteNoForm_FormClosing);
            this.ResumeLayout(false);
            this.PerformLayout();
    }

    #endregion

    private System.Windows.Forms.Label LblTitle;
    private System.Windows.Forms.Button btnCnacel;
    private System.Windows.Forms.Button btnOK;
    private System.Windows.Forms.TextBox txt_QuoteNo1;
    private System.Windows.Forms.TextBox txt_QuoteNo2;
    private System.Windows.Forms.TextBox txt_QuoteNo3;
    private System.Windows.Forms.TextBox txt_QuoteNo4;
    private System.Windows.Forms.Button btn_QuoteListScreen1;
    private System.Windows.Forms.Button btn_QuoteListScreen2;
    private System.Windows.Forms.Button btn_QuoteListScreen3;
    private System.Windows.Forms.Button btn_QuoteListScreen4;
    private System.Windows.Forms.Button btn_Clear1;
    private System.Windows.Forms.Button btn_Clear2;
    private System.Windows.Forms.Button btn_Clear3;
    private System.Windows.Forms.Button btn_Clear4;
    }
}
