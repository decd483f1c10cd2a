/*
 * Main menu form. Each of its two buttons opens a new sales input or sales list window without
 * closing the menu. On Load, the title gains a revision tag, and in the CM application mode the
 * icon and background colour change. The back button closes the menu.
 */
namespace PayMaster
{
    using SalesInput;
    using SalesList;
    using System;
    using System.Windows.Forms;

    public partial class PayMaster : Form
    {

        public PayMaster()
        {
            // Builds the three buttons and wires their Click handlers and the Load handler, so it
            // must run before the form is shown.
            this.InitializeComponent();
        }
        #region イベントハンドラー
        /// <summary>
        ///   売上入力ボタンをクリック
        /// </summary>
        /// <param name="sender">呼び出し元</param>
        /// <param name="e">イベント</param>
        private void btn_SalesInput_Click(object sender, EventArgs e)
        {
            //売上入力画面を表示
            SalesInput.SalesInputForm frm = new SalesInputForm();
            // Show is modeless, so the menu stays usable and each click opens another independent
            // input window.
            frm.Show();
        }
        /// <summary>
        /// 　売上一覧ボタンをクリック
        /// </summary>
        /// <param name="sender">呼び出し元</param>
        /// <param name="e">イベント</param>
        private void btn_SalesList_Click(object sender, EventArgs e)
        {
            //売上一覧画面を表示
            SalesListForm frm = new SalesListForm();
            // As with the input button, every click creates a fresh list window rather than
            // reusing an open one.
            frm.Show();
        }
        #endregion
        #region フォーム上のイベント
        /// <summary>
        /// フォームを呼び出す
        /// </summary>
        /// <param name="sender">呼び出し元</param>
        /// <param name="e">イベント</param>
        private void PayMaster_Load(object sender, EventArgs e)
        {
            try
            {
                // Appends " [Rev " plus the configured VERSION plus "]" to the designer title
                // 会計管理.
                this.Text = string.Format("{0} [Rev {1}]", this.Text, CommonClassLib.Globals.InitParam.VERSION);
                // In CM mode the icon and colour below replace the designer's LightBlue background
                // and resource icon; in any other mode the designer settings stay.
                if (CommonClassLib.Globals.InitParam.Mode.AppMode.Equals(CommonProcessLib.CommonConstantClass.APP_MODE_CM))
                {
                    this.Icon = global::PayMaster.Properties.Resources.iconM;
                    this.BackColor = CommonProcessLib.CommonConstantClass.CM_FORM_COLOR;
                }
            }
            catch (Exception ex)
            {
                // A failure here is shown in a message box, and the menu still opens with whatever
                // title and colour were set before the error.
                MessageBox.Show(ex.Message, Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error,
                                MessageBoxDefaultButton.Button1);
            }
        }
        #endregion

        #region ===== Process リソース解放 に対するメソッド =====
        /// <summary>
        /// リソースの解放
        /// </summary>
        /// <param name="disposing"> </param>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            // The base Form disposal runs whether or not disposing is true; only the designer
            // component container is released conditionally.
            base.Dispose(disposing);
        }
        #endregion

        /// <summary>
        /// 戻るボタンクリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnBack_Click(object sender, EventArgs e)
        {
            this.Close();
        }
    }
}
