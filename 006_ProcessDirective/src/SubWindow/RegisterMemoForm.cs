/*
 * A dialog that edits a memo: the caller sets Memo before showing it, Load copies it into the text
 * box, and OK validates the text with CommonConstantClass.CheckCode, stores it in Memo and closes
 * with DialogResult.OK. Cancel closes with DialogResult.Cancel and leaves Memo unchanged, and
 * closing saves settings such as the form location.
 */
using System;
using System.Data;
using System.Windows.Forms;

using CommonProcessLib;

using static CommonClassLib.Globals;

namespace ProcessDirective.SubWindow
{
    /// <summary>
    /// メモ入力画面クラス
    /// </summary>
    public partial class RegisterMemoForm : Form
    {
        private string _Memo;

        /// <summary>
        /// メモ
        /// </summary>
        public string Memo
        {
            get
            {
                return _Memo;
            }
            set
            {
                this._Memo = value;
            }
        }

        /// <summary>
        /// メモ入力画面クラスのデフォルトコンストラクタです
        /// </summary>
        public RegisterMemoForm()
        {
            InitializeComponent();
            
        }

        #region -- イベント
        /// <summary>
        /// 登録ボタンの押下時イベントです
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            // When CheckCode returns false, the dialog stays open with all of the text selected
            // for correction, and Memo is not updated.
            bool rtn = CommonConstantClass.CheckCode(this.txtMemo.Text, "メモ");
            if (rtn == false)
            {
                this.txtMemo.Focus();
                this.txtMemo.Select(0, this.txtMemo.Text.Length);
                return;
            }

            this._Memo = this.txtMemo.Text;

            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        /// <summary>
        /// キャンセルボタンの押下時イベントです
        /// </summary>
        private void btnCnacel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        /// <summary>
        /// ロード時イベントです
        /// </summary>
        private void RegisterMemoForm_Load(object sender, EventArgs e)
        {
            // A null Memo leaves the box empty; typing in the box is limited to 512 characters by
            // the designer setting.
            this.txtMemo.Text = this._Memo;
        }

        private void RegisterMemoForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            #region 設定データの保存

            try
            {
                // Saves the Location bound to the RegisterMemoForm setting; a failure is reported
                // but does not cancel the close.
                Properties.Settings.Default.Save();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName , MessageBoxButtons.OK , MessageBoxIcon.Error , MessageBoxDefaultButton.Button1);
            }
            #endregion
        }

        #endregion
    }
}
