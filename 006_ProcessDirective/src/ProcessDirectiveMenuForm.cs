/*
 * Top menu window for work directives. Four buttons each open their own screen as a modeless
 * window, and the back button closes the menu. Load adds the revision from InitParam.VERSION to
 * the title. Any way of closing the menu runs the FormClosing handler, which ends this thread's
 * message loop, so the screens opened from here close with it. Each handler catches its own
 * exceptions and shows them in an error box titled with the product name.
 */
namespace ProcessDirective
{
  using System;
  using System.Windows.Forms;
  using static CommonClassLib.Globals;

  /// <summary>
  /// 作業指示メインメニュ画面クラス
  /// </summary>
  public partial class ProcessDirectiveMenuForm : Form
  {
    /// <summary>
    /// コンストラクタ
    /// </summary>
    public ProcessDirectiveMenuForm()
    {
      this.InitializeComponent();
    }

    /// <summary>
    /// フォーム表示前に起動するイベント
    /// </summary>
    /// <param name="sender">イベントハンドラを呼び出したクラスのインスタンス</param>
    /// <param name="e">イベント</param>
    private void ProcessDirectiveMenuForm_Load(object sender, EventArgs e)
    {
      try
      {
        // The title becomes the designer text followed by " [Rev " + VERSION + "]".
        this.Text = string.Format("{0} [Rev {1}]", this.Text, InitParam.VERSION);
        // This turns on scroll bars for when the controls exceed the client area, and starts the
        // view at the top-left corner.
        this.AutoScroll = true;
        this.AutoScrollPosition = new System.Drawing.Point(0, 0);
      }
      catch (Exception ex)
      {
        MessageBox.Show(
          ex.Message,
          Application.ProductName,
          MessageBoxButtons.OK,
          MessageBoxIcon.Error,
          MessageBoxDefaultButton.Button1);

        // A failure in Load closes the menu, and that closing goes through FormClosing and ends
        // the thread's message loop.
        this.Close();
      }
    }

    /// <summary>
    /// フォームを閉じる前に起動するイベント
    /// </summary>
    /// <param name="sender">イベントハンドラを呼び出したクラスのインスタンス</param>
    /// <param name="e">イベント</param>
    private void ProcessDirectiveMenuForm_FormClosing(object sender, FormClosingEventArgs e)
    {
      try
      {
        // ExitThread stops the UI thread's message loop and closes every form on that thread,
        // including screens opened from this menu. Dispose then releases the designer components.
        Application.ExitThread();
        Dispose();
      }
      catch (Exception ex)
      {
        MessageBox.Show(
          ex.Message,
          Application.ProductName,
          MessageBoxButtons.OK,
          MessageBoxIcon.Error,
          MessageBoxDefaultButton.Button1);
      }
    }

    /// <summary>
    /// 発行ボタンクリック時に起動するイベント
    /// </summary>
    /// <param name="sender">イベントハンドラを呼び出したクラスのインスタンス</param>
    /// <param name="e">イベント</param>
    private void btnRegist_Click(object sender, EventArgs e)
    {
      try
      {
        RegisterForm registForm = new RegisterForm();
        // Show, not ShowDialog, leaves the menu usable, so each click opens another independent
        // instance. The other three screen buttons work the same way.
        registForm.Show();
      }
      catch (Exception ex)
      {
        MessageBox.Show(
          ex.Message,
          Application.ProductName,
          MessageBoxButtons.OK,
          MessageBoxIcon.Error,
          MessageBoxDefaultButton.Button1);
      }
    }

    /// <summary>
    /// 集計用発行ボタンクリック時に起動するイベント
    /// </summary>
    /// <param name="sender">イベントハンドラを呼び出したクラスのインスタンス</param>
    /// <param name="e">イベント</param>
    private void btnRegistForSummary_Click(object sender, EventArgs e)
    {
      try
      {
        SummaryRegisterForm summaryRegisterForm = new SummaryRegisterForm();
        summaryRegisterForm.Show();
      }
      catch (Exception ex)
      {
        MessageBox.Show(
          ex.Message,
          Application.ProductName,
          MessageBoxButtons.OK,
          MessageBoxIcon.Error,
          MessageBoxDefaultButton.Button1);
      }
    }

    /// <summary>
    /// 進行中一覧ボタンクリック時に起動するイベント
    /// </summary>
    /// <param name="sender">イベントハンドラを呼び出したクラスのインスタンス</param>
    /// <param name="e">イベント</param>
    private void btnProgress_Click(object sender, EventArgs e)
    {
      try
      {
        ProgressForm progressForm = new ProgressForm();
        progressForm.Show();
      }
      catch (Exception ex)
      {
        MessageBox.Show(
          ex.Message,
          Application.ProductName,
          MessageBoxButtons.OK,
          MessageBoxIcon.Error,
          MessageBoxDefaultButton.Button1);
      }
    }

    /// <summary>
    /// サマリーボタンクリック時に起動するイベント
    /// </summary>
    /// <param name="sender">イベントハンドラを呼び出したクラスのインスタンス</param>
    /// <param name="e">イベント</param>
    private void btnSummary_Click(object sender, EventArgs e)
    {
      try
      {
        SummaryForm summaryForm = new SummaryForm();
        summaryForm.Show();
      }
      catch (Exception ex)
      {
        MessageBox.Show(
          ex.Message, 
          Application.ProductName, 
          MessageBoxButtons.OK, 
          MessageBoxIcon.Error, 
          MessageBoxDefaultButton.Button1);
      }
    }

    /// <summary>
    /// 戻るボタンクリック時に起動するイベント
    /// </summary>
    /// <param name="sender">イベントハンドラを呼び出したクラスのインスタンス</param>
    /// <param name="e">イベント</param>
    private void btnBack_Click(object sender, EventArgs e)
    {
      try
      {
        // Close runs FormClosing, so going back ends the whole thread's message loop, not only
        // this window.
        this.Close();
      }
      catch (Exception ex)
      {
        MessageBox.Show(
          ex.Message,
          Application.ProductName,
          MessageBoxButtons.OK,
          MessageBoxIcon.Error,
          MessageBoxDefaultButton.Button1);
      }
    }

    /// <summary>
    /// The designer sets button1 to Visible = false, so this handler runs only if that is changed.
    /// It creates a QuoteDataReferenceForm and calls HideForm without showing it.
    /// </summary>
    private void button1_Click(object sender, EventArgs e)
    {
      var quoteDataReferenceForm = new ProcessDirective.SubWindow.QuoteDataReferenceForm();
      quoteDataReferenceForm.HideForm();
    }
  }
}
