/*
 * Drives an embedded web browser through an estimates web site: it logs in with the current staff
 * member's ID and password, clicks through the menu to the quotation list, and captures a value
 * chosen there into QuoteNum. Load navigates to the login page, and each DocumentCompleted event
 * compares the loaded URL with the base URL joined to configured paths to pick the next step, so
 * the flow advances only through page loads. When navigation to the configured dummy URL starts,
 * Navigating reads the txtPass element found on the list page and closes the form. HideForm hides
 * the form and restarts the sequence for reuse. Defining DEBUG here makes the Debug.WriteLine
 * calls in this file run in every build.
 */
#define DEBUG

using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;

using static CommonClassLib.Globals;
using CommonClassLib.Db;

namespace ProcessDirective.SubWindow
{
    /// <summary>
    /// 見積書データ参照画面クラス
    /// </summary>
    public partial class QuoteDataReferenceForm : Form
    {
        /// <summary>
        /// 見積番号
        /// </summary>
        public string QuoteNum
        {
            get
            {
                return _quoteNum;
            }

            // The setter is protected, so outside code only reads QuoteNum; within this class
            // _quoteNum is written directly by web_View_Navigating.
            protected set
            {
                _quoteNum = value;
            }
        }

        private string _quoteNum;
        private string _loginID;
        private string _password;
        /// <summary>
        /// Counts arrivals on the login page. HideForm resets it before sending the browser back
        /// to the login page, so each showing starts from zero.
        /// </summary>
        private int _loginCount;

        private string _BaseURL;

        /// <summary>
        /// Element fields are refilled by web_View_DocumentCompleted whenever the matching page
        /// loads.
        /// </summary>
        private HtmlElement _txt_IDElement;

        private HtmlElement txt_PasswordElement;

        private HtmlElement _btn_LoginElement;

        private HtmlElement _btn_EstEdit;

        private HtmlElement _txt_Pass;

        /// <summary>
        /// Matched with exact, case-sensitive Equals against each HtmlElement.Name while scanning a
        /// page.
        /// </summary>
        private string _txt_loginIDName = "txtLoginID";
        private string _txt_PasswordName = "txtPassword";
        private string _btn_LoginButtonName = "btnLogin";
        private string _btn_EstEditName = "btnEstEdit";
        private string _txt_PassName = "txtPass";

        /// <summary>
        /// Auto-login runs on arrivals with counts 0 through 4; count 5 fills in only the ID, shows
        /// the browser and raises the error; counts above 5 are ignored.
        /// </summary>
        private static int LOGIN_COUNT_MAX = 5;

        /// <summary>
        /// 見積書データ参照画面クラスのデフォルトコンストラクタです
        /// </summary>
        public QuoteDataReferenceForm()
        {
            this._quoteNum = string.Empty;
            // Credentials are read once at construction from the logged-in staff data; the ID is
            // the numeric 社員ID converted to text.
            this._loginID = CommonProcessLib.Types.LoginUserData.StaffData.Get社員情報().社員ID.ToString();
            this._password = CommonProcessLib.Types.LoginUserData.StaffData.Get社員情報().ログインパスワード;

            // InitParam.Web.BaseURL is a format string whose {0} receives the PostgreSQL server's
            // IP address; each page URL is this base plus a configured path.
            this._BaseURL = string.Format(InitParam.Web.BaseURL, InitParam.Postgres.IpAddress);
            
            InitializeComponent();

        }
        #region -- イベント
        /// <summary>
        /// ロード時イベントです
        /// </summary>
        private void QuoteDataReferenceForm_Load(object sender, EventArgs e)
        {
            try
            {
                this.Text = string.Format("{0} [Rev {1}]", this.Text, InitParam.VERSION);

                // The browser stays hidden behind pic_AllLogin while the automatic login and menu
                // steps run.
                this.web_View.Visible = false;
                //ログイン画面に遷移
                string LOGIN_VIEW_URL = this._BaseURL + InitParam.Web.LoginViewURL;
                this.web_View.Navigate(LOGIN_VIEW_URL);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName , MessageBoxButtons.OK , MessageBoxIcon.Error , MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// フォームを閉じます。
        /// </summary>
        public void HideForm()
        {
            try
            {
                // The form is hidden, not closed, so the instance, its browser and QuoteNum
                // survive for the next showing.
                this.Hide();
                this._loginCount = 0;
                //ログイン画面に遷移
                string LOGIN_VIEW_URL = this._BaseURL + InitParam.Web.LoginViewURL;
                this.web_View.Navigate(LOGIN_VIEW_URL);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName , MessageBoxButtons.OK , MessageBoxIcon.Error , MessageBoxDefaultButton.Button1);
            }
        }
        #endregion

        #region -- テスト
        /// <summary>
        /// テストの押下時イベントです（試験用データ参照）
        /// </summary>
        private void button1_Click(object sender, EventArgs e)
        {
            DBAccess dbA = null;
            try
            {
                dbA = new DBAccess(InitParam);
                dbA.Connect();

                // Fixed estimate number for this lookup; the button that runs it is hidden in the
                // designer.
                string estNum = "001_111101120901";

                DataRowCollection resultData = null;
                resultData = dbA.Select見積管理テーブルFor見積番号(estNum);


                List<ManagementEstimatesTableData> MNESTList = new List<ManagementEstimatesTableData>();

                // Each object is added to the list before its fields are filled, so a failed cast
                // leaves a partly filled object in the list.
                foreach (DataRow dr in resultData)
                {
                    //管理の取得
                    ManagementEstimatesTableData resultManagement = new ManagementEstimatesTableData();
                    MNESTList.Add(resultManagement);

                    resultManagement.見積番号 = dr["見積番号"].ToString();
                    resultManagement.発行年月 = dr["発行年月"].ToString();
                    // A direct (int) cast needs the column to hold a boxed int; DBNull or another
                    // numeric type throws, which lands in the catch block.
                    resultManagement.発行連番 = (int)dr["発行連番"];
                    resultManagement.顧客ID = (int)dr["顧客ID"];
                    resultManagement.請求先No = (int)dr["請求先No"];
                    resultManagement.見積内容 = dr["見積内容"].ToString();


                    resultManagement.受渡場所 = (int)dr["受渡場所"];
                    resultManagement.支払い条件 = (int)dr["支払い条件"];
                    resultManagement.営業担当者 = (int)dr["営業担当者"];
                    resultManagement.有効期限日数 = (int)dr["有効期限日数"];
                    // Dates pass through ToString and DateTime.Parse under the current culture; a
                    // null column becomes an empty string, which DateTime.Parse rejects.
                    resultManagement.有効期限 = DateTime.Parse(dr["有効期限"].ToString());

                    resultManagement.備考 = dr["備考"].ToString();
                    resultManagement.入力者 = (int)dr["入力者"];
                    resultManagement.見積発行日 = DateTime.Parse(dr["見積発行日"].ToString());
                    resultManagement.更新日時 = DateTime.Parse(dr["更新日時"].ToString());
                    resultManagement.状態フラグ = dr["状態フラグ"].ToString();

                }


                //明細の取得
                resultData = dbA.Select見積明細テーブルFor見積番号(estNum);
                #region Loop
                {
                    List<DetailsEstimatesTableData> detailsEstimatesTableDatas = new List<DetailsEstimatesTableData>();
                    foreach (DataRow dr in resultData)
                    {
                        DetailsEstimatesTableData temp = new DetailsEstimatesTableData();
                        detailsEstimatesTableDatas.Add(temp);

                        temp.見積番号 = dr["見積番号"].ToString();
                        temp.グループ番号 = (int)dr["グループ番号"];
                        temp.シーケンス番号 = (int)dr["シーケンス番号"];
                        temp.品名 = dr["品名"].ToString();

                        temp.詳細 = (int)dr["詳細"];
                        temp.数量 = (int)dr["数量"];
                        temp.単位 = (int)dr["単位"];
                        temp.単価 = (int)dr["単価"];
                    }
                }
                #endregion
            }
            catch (Exception ex)
            {
                // dbA is still null when the DBAccess constructor itself threw, so Disconnect is
                // skipped in that case.
                if ((dbA != null))
                {
                    dbA.Disconnect();
                }
                MessageBox.Show(ex.Message, Application.ProductName , MessageBoxButtons.OK , MessageBoxIcon.Error , MessageBoxDefaultButton.Button1);
            }
        }
        #endregion

        #region -- 共通処理
        /// <summary>
        /// エレメントのIDと属性を出力します（デバッグ用）
        /// </summary>
        private void HtmlElementWriteLine(HtmlElement element)
        {
            System.Diagnostics.Debug.WriteLine("Id:" + element.Id);
            System.Diagnostics.Debug.WriteLine("Name:" + element.Name);
        }
        #endregion

        #region -- Web
        /// <summary>
        /// ドキュメント生成時イベントです
        /// </summary>
        private void web_View_DocumentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e)
        {
            try
            {
                // The full URL, query string included, must equal an expected page URL exactly; a
                // URL differing in any character matches no branch and the load is ignored.
                string url = this.web_View.Url.ToString();
                System.Diagnostics.Debug.WriteLine(url);

                //メニュー見積書URL
                string MENU_ESTIMATES_URL = this._BaseURL + InitParam.Web.MenuEstimatesURL;
                //ログイン画面URL
                string LOGIN_VIEW_URL = this._BaseURL + InitParam.Web.LoginViewURL;
                //メニュー画面URL
                string MENU_VIEW_URL = this._BaseURL + InitParam.Web.MenuViewURL;
                //見積書一覧URL
                string QOUTATION_LIST_URL = this._BaseURL + InitParam.Web.QuotationListURL;


                if (LOGIN_VIEW_URL.Equals(url))
                {
                    //ログイン回数チェック
                    if (this._loginCount > LOGIN_COUNT_MAX) return;


                    // Cleared before the scan so elements from an earlier login page are never
                    // reused; for each name the scan keeps the last match.
                    _txt_IDElement = null;
                    txt_PasswordElement = null;
                    _btn_LoginElement = null;

                    //ログインにコントロールがあるか調べる
                    foreach (HtmlElement ele in this.web_View.Document.All)
                    {
                        HtmlElementWriteLine(ele);

                        if (ele.Name.Equals(this._txt_loginIDName))
                        {
                            _txt_IDElement = ele;
                        }
                        else if (ele.Name.Equals(this._txt_PasswordName))
                        {
                            txt_PasswordElement = ele;
                        }
                        else if (ele.Name.Equals(this._btn_LoginButtonName))
                        {
                            _btn_LoginElement = ele;
                        }
                    }

                    //ログイン画面(ブラウザ上)に強制でIDを入力する
                    if (this._loginCount == LOGIN_COUNT_MAX)
                    {
                        //ログイン回数更新
                        this._loginCount++;

                        _txt_IDElement.SetAttribute("value", this._loginID);
                        this.web_View.Visible = true;
                        //5回ログインを認識しなかった場合は処理をストップする
                        throw new Exception("自動ログインに失敗しました。ネットワーク状況を確認してください");
                    }

                    //ログイン回数更新
                    this._loginCount++;

                    //自動ログイン
                    if (_txt_IDElement != null && txt_PasswordElement != null && _btn_LoginElement != null)
                    {
                        _txt_IDElement.SetAttribute("value", this._loginID);
                        txt_PasswordElement.SetAttribute("value", this._password);
                        _btn_LoginElement.InvokeMember("Click");
                    }
                    else
                    {
                        //ログイン画面に見つからなかった場合は処理をストップする
                        throw new Exception("自動ログインに失敗しました。ネットワーク状況を確認してください");
                    }

                }
                else if (MENU_VIEW_URL.Equals(url))
                {

                    // The scan stops at the first element named btnEstEdit; if none exists the
                    // click call throws and the catch block closes the form.
                    _btn_EstEdit = null;

                    //メニュー画面に見積管理ボタンがあるか調べる
                    foreach (HtmlElement ele in this.web_View.Document.All)
                    {

                        HtmlElementWriteLine(ele);

                        if (ele.Name.Equals(this._btn_EstEditName))
                        {
                            _btn_EstEdit = ele;
                            break;
                        }

                    }
                    //メニュー画面から見積管理画面へ
                    _btn_EstEdit.InvokeMember("Click");
                }
                else if (MENU_ESTIMATES_URL.Equals(url))
                {

                    //見積書一覧URLに遷移する
                    this.web_View.Navigate(QOUTATION_LIST_URL);

                }
                else if (QOUTATION_LIST_URL.Equals(url))
                {
                    // _txt_Pass is kept for web_View_Navigating, which reads its value later; if
                    // this page has no txtPass element, the field keeps its earlier value.
                    foreach (HtmlElement ele in this.web_View.Document.All)
                    {
                        HtmlElementWriteLine(ele);

                        if (ele.Name.Equals(this._txt_PassName))
                        {
                            _txt_Pass = ele;
                        }
                    }
                    // The browser replaces the picture only once the quotation list is reached.
                    this.web_View.Visible = true;
                    this.pic_AllLogin.Visible = false;
                }
            }
            catch (Exception ex)
            {
                // Any failure in the sequence, including the login-limit error, closes the form,
                // so QuoteNum keeps whatever it held.
                MessageBox.Show(ex.Message, Application.ProductName , MessageBoxButtons.OK , MessageBoxIcon.Error , MessageBoxDefaultButton.Button1);
                this.Close();
            }
        }


        /// <summary>
        /// ナビゲート時イベントです(渡されるURLにパラメータを潜り込ませる)
        /// </summary>
        private void web_View_Navigating(object sender, WebBrowserNavigatingEventArgs e)
        {
            string url = e.Url.ToString();
            // The dummy URL works as a signal from the page: navigation to it is caught here, and
            // the txtPass element's current value becomes _quoteNum before the form closes.
            string DUMMY_URL = this._BaseURL + InitParam.Web.DummyURL;

            if (DUMMY_URL.Equals(url))
            {
                this._quoteNum = this._txt_Pass.GetAttribute("value");
                this.Close();
            }
        }
        #endregion

        private void button3_Click(object sender, EventArgs e)
        {
            // Navigates to a fixed address rather than one built from _BaseURL; the button is
            // hidden in the designer.
            this.web_View.Navigate("http://quotes.example/estimates/manage/htdocs/estimate.php?category=edit&passno=&newflg=new");
        }

        private void QuoteDataReferenceForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            #region 設定データの保存
            try
            {
                // Saves settings, including the form Location bound to the QuoteDataReferenceForm
                // setting, so the next showing opens in the same place; a save failure is only
                // reported and does not stop the close.
                Properties.Settings.Default.Save();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName , MessageBoxButtons.OK , MessageBoxIcon.Error , MessageBoxDefaultButton.Button1);
            }
            #endregion
        }
    }
}
