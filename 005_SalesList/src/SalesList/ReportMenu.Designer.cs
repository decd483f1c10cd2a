using System.Windows.Forms;
namespace SalesList
{
    partial class ReportMenu
    {

        /// <summary>
        /// 必要なデザイナ変数です。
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ReportMenu));
            this.btn_SellTakesResidual = new System.Windows.Forms.Button();
            this.btn_PaymentImport = new System.Windows.Forms.Button();
            this.btn_PaymentDiff = new System.Windows.Forms.Button();
            this.btnBack = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // btn_SellTakesResidual
            // 
            this.btn_SellTakesResidual.Location = new System.Drawing.Point(67, 61);
            this.btn_SellTakesResidual.Name = "btn_SellTakesResidual";
            this.btn_SellTakesResidual.Size = new System.Drawing.Size(196, 43);
            this.btn_SellTakesResidual.TabIndex = 6;
            this.btn_SellTakesResidual.Text = "売掛残出力";
            this.btn_SellTakesResidual.UseVisualStyleBackColor = true;
            this.btn_SellTakesResidual.Click += new System.EventHandler(this.btn_SellTakesResidual_Click);
            // 
            // btn_PaymentImport
            // 
            this.btn_PaymentImport.Location = new System.Drawing.Point(67, 12);
            this.btn_PaymentImport.Name = "btn_PaymentImport";
            this.btn_PaymentImport.Size = new System.Drawing.Size(196, 43);
            this.btn_PaymentImport.TabIndex = 5;
            this.btn_PaymentImport.Text = "入金情報インポート";
            this.btn_PaymentImport.UseVisualStyleBackColor = true;
            this.btn_PaymentImport.Click += new System.EventHandler(this.btn_PaymentImport_Click);
            // 
            // btn_PaymentDiff
            // 
            this.btn_PaymentDiff.Location = new System.Drawing.Point(67, 110);
            this.btn_PaymentDiff.Name = "btn_PaymentDiff";
            this.btn_PaymentDiff.Size = new System.Drawing.Size(196, 43);
            this.btn_PaymentDiff.TabIndex = 7;
            this.btn_PaymentDiff.Text = "入金金額突合せ一覧出力";
            this.btn_PaymentDiff.UseVisualStyleBackColor = true;
            this.btn_PaymentDiff.Click += new System.EventHandler(this.btn_PaymentDiff_Click);
            // 
            // btnBack
            // 
            this.btnBack.Location = new System.Drawing.Point(227, 159);
            this.btnBack.Name = "btnBack";
            this.btnBack.Size = new System.Drawing.Size(89, 36);
            this.btnBack.TabIndex = 8;
            this.btnBack.Text = "戻る";
            this.btnBack.UseVisualStyleBackColor = true;
            this.btnBack.Click += new System.EventHandler(this.btnBack_Click);
            // 
            // ReportMenu
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.LightBlue;
            this.ClientSize = new System.Drawing.Size(328, 206);
            this.Controls.Add(this.btnBack);
            this.Controls.Add(this.btn_PaymentDiff);
            this.Controls.Add(this.btn_SellTakesResidual);
            this.Controls.Add(this.btn_PaymentImport);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ReportMenu";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "帳票メニュー";
            this.Load += new System.EventHandler(this.ReportMenu_Load);
            this.ResumeLayout(false);

        }

        #endregion

        private Button btn_SellTakesResidual;
        private Button btn_PaymentImport;
        private Button btn_PaymentDiff;
        private Button btnBack;
    }
}
