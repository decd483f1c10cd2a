/*
 * A modal dialog that asks for a starting slip number. The caller shows it, checks for
 * DialogResult.OK and then reads the entered text through getStartSlipCode. The decision button
 * accepts any non-empty text, the back button only closes the dialog, and Enter moves focus to the
 * next control. In CM mode the load handler replaces the icon and background colour.
 */
using CommonClassLib;
using CommonProcessLib;
using PayMaster.Properties;
using System;
using System.Windows.Forms;

namespace SalesList
{
    public partial class InputSlipForm : Form
    {
        public InputSlipForm()
        {
            // The only place that sets DialogResult to OK is btn_Registration_Click.
            this.DialogResult = DialogResult.Cancel;

            InitializeComponent();
        }

        //決定ボタン
        private void btn_Registration_Click(object sender, EventArgs e)
        {
            // An empty box shows an error, keeps the dialog open and leaves DialogResult
            // unchanged; this handler checks nothing else about the text.
            if (string.IsNullOrEmpty(this.tbx_StartSlipCode.Text))
            {
                MessageBox.Show("数字以外が入力されました", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
                return;
            }
            this.DialogResult = DialogResult.OK;
            this.Close();
            
        }

        //開始伝票番号の取得
        public string getStartSlipCode()
        {
            return this.tbx_StartSlipCode.Text;
        }

        private void InputSlipForm_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.KeyCode == Keys.Enter)
                {
                    // Enter acts like Tab, moving focus forward in tab order from the box to the
                    // decision button.
                    this.ProcessTabKey(true);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        private void InputSlipForm_Load(object sender, EventArgs e)
        {
            if (Globals.InitParam.Mode.AppMode.Equals(CommonConstantClass.APP_MODE_CM))
            {
                this.Icon = Resources.iconM;
                this.BackColor = CommonConstantClass.CM_FORM_COLOR;
            }
        }

        private void btnBack_Click(object sender, EventArgs e)
        {
            this.Close();
        }
    }
}
