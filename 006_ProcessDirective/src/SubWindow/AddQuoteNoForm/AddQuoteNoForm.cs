/*
 * Dialog for up to four extra quote numbers, typed in or picked from QuoteDataReferenceForm, with
 * a clear button on each row. A caller may set QuoteNo before showing it, and Load copies up to
 * four entries into the boxes. OK checks every box with CommonConstantClass.CheckCode and closes
 * only when all of them pass. FormClosed then turns the flag into DialogResult, and the caller
 * reads the entries back through getAddQuoteNo. Closing saves the settings, which keep the window
 * position bound to them in the designer.
 */
namespace ProcessDirective.SubWindow.AddQuoteNoForm
{
  using System;
  using System.Collections.Generic;
  using System.Windows.Forms;
  using CommonProcessLib;

  /// <summary>
  ///追加見積書No入力画面クラスです。
  /// </summary>
  public partial class AddQuoteNoForm : Form
  {
    /// <summary>OK・キャンセルフラグ</summary>
    private bool _isOK;

    /// <summary>処理Noを取得・設定する</summary>
    private int _billingNo;
    public int BillingNo
    {
      get
      {
        return this._billingNo;
      }

      set
      {
        this._billingNo = value;
      }
    }

    /// <summary>受け渡し・見積Noを取得・設定する</summary>
    private List<string> _QuoteNo;

    /// <summary>
    /// 見積NoにプロパティにQuoteNoをセット
    /// </summary>
    public List<string> QuoteNo
    {
      set 
      {
        // Only the reference is stored, and Load reads it, so set it before showing the form.
        this._QuoteNo = value;
      }
    }

    /// <summary>
    /// コンストラクタ
    /// </summary>
    public AddQuoteNoForm()
    {
      InitializeComponent();
    }

    /// <summary>
    /// エラーメッセージボックスを表示する
    /// </summary>
    /// <param name="msg">メッセージ</param>
    private void ShowErroeMessageBox(string msg)
    {
      MessageBox.Show(
        msg,
        Application.ProductName,
        MessageBoxButtons.OK,
        MessageBoxIcon.Error,
        MessageBoxDefaultButton.Button1);
    }

    /// <summary>
    /// QuoteDataReferenceFormを表示させるボタンを押した時
    /// </summary>
    /// <param name="sender">イベントハンドラを呼びだしたクラスのインスタンス</param>
    ///<param name="e">イベント</param>  
    private void btn_QuoteListScreen_Click(object sender, EventArgs e)
    {
      try
      {
        var _QuoteNameForm = new QuoteDataReferenceForm();

        // The list opens modally, so QuoteNum is read only after the list is closed. Null or empty
        // means nothing was picked, and the box keeps its text.
        _QuoteNameForm.ShowDialog();
        string quoteNum = _QuoteNameForm.QuoteNum;

        if (string.IsNullOrEmpty(quoteNum))
        {
          return;
        }

        // All four list buttons share this handler, and the sender's Name picks the matching box.
        // Any other sender throws, which is caught below and shown as an error.
        var myButton = (Button)sender;
        if (myButton.Name.Equals(this.btn_QuoteListScreen1.Name))
        {
          this.txt_QuoteNo1.Text = quoteNum;
        }
        else if (myButton.Name.Equals(this.btn_QuoteListScreen2.Name))
        {
          this.txt_QuoteNo2.Text = quoteNum;
        }
        else if (myButton.Name.Equals(this.btn_QuoteListScreen3.Name))
        {
          this.txt_QuoteNo3.Text = quoteNum;
        }
        else if (myButton.Name.Equals(this.btn_QuoteListScreen4.Name))
        {
          this.txt_QuoteNo4.Text = quoteNum;
        }
        else
        {
          string errorMessage = "意図しないコントロール名を検出しました";
          throw new Exception(errorMessage);
        }
      }
      catch (Exception ex)
      {
        ShowErroeMessageBox(ex.Message);
      }
    }

    /// <summary>
    /// 画面に入力された見積書Noを取得する
    /// </summary>
    /// <returns>入力された見積書Noのリスト</returns>
    public List<string> getAddQuoteNo()
    {
      // Only non-empty boxes are collected, in order 1 to 4, so gaps drop out. With boxes 1 and 3
      // filled the result is [box1, box3], and with all boxes empty it is an empty list. Text is
      // added as typed, with no trimming.
      List<string> addQuoteNo = new List<string>();

      if (!string.IsNullOrEmpty(txt_QuoteNo1.Text))
      {
        addQuoteNo.Add(txt_QuoteNo1.Text);
      }

      if (!string.IsNullOrEmpty(txt_QuoteNo2.Text))
      {
        addQuoteNo.Add(txt_QuoteNo2.Text);
      }

      if (!string.IsNullOrEmpty(txt_QuoteNo3.Text))
      {
        addQuoteNo.Add(txt_QuoteNo3.Text);
      }

      if (!string.IsNullOrEmpty(txt_QuoteNo4.Text))
      {
        addQuoteNo.Add(txt_QuoteNo4.Text);
      }

      return addQuoteNo;
    }
    /// <summary>
    /// OKボタン押下時処理
    /// </summary>
    /// <param name="sender">イベントハンドラを呼びだしたクラスのインスタンス</param>
    ///<param name="e">イベント</param>   
    private void btnOK_Click(object sender, EventArgs e)
    {
      bool resultFlag = false;
      string checkString = string.Empty;

      checkString = txt_QuoteNo1.Text;
      // Validation stops at the first box CheckCode rejects. That box gets focus with all of its
      // text selected, and the dialog stays open.
      resultFlag = CommonConstantClass.CheckCode(checkString, "見積書No");
      if (!resultFlag)
      {
        txt_QuoteNo1.Focus();
        txt_QuoteNo1.Select(0, checkString.Length);
        return;
      }

      checkString = txt_QuoteNo2.Text;
      resultFlag = CommonConstantClass.CheckCode(checkString, "見積書No");
      if (!resultFlag)
      {
        txt_QuoteNo2.Focus();
        txt_QuoteNo2.Select(0, checkString.Length);
        return;
      }

      checkString = txt_QuoteNo3.Text;
      resultFlag = CommonConstantClass.CheckCode(checkString, "見積書No");
      if (!resultFlag)
      {
        txt_QuoteNo3.Focus();
        txt_QuoteNo3.Select(0, checkString.Length);
        return;
      }
      
      checkString = txt_QuoteNo4.Text;
      resultFlag = CommonConstantClass.CheckCode(checkString, "見積書No");
      if (!resultFlag)
      {
        txt_QuoteNo4.Focus();
        txt_QuoteNo4.Select(0, checkString.Length);
        return;
      }     

      // Set the flag before Close, because FormClosed reads it to choose the DialogResult.
      this._isOK = true;
      this.Close();
    }

    /// <summary>
    /// キャンセルボタン押下時処理
    /// </summary>
    /// <param name="sender">イベントハンドラを呼びだしたクラスのインスタンス</param>
    ///<param name="e">イベント</param>      
    private void btnCnacel_Click(object sender, EventArgs e)
    {
      this._isOK = false;
      this.Close();
    }

    /// <summary>
    /// フォームが表示される前に発生します。
    /// </summary>
    /// <param name="sender">イベントハンドラを呼びだしたクラスのインスタンス</param>
    /// <param name="e">イベント</param>
    private void AddQuoteNoForm_Load(object sender, EventArgs e)
    {
      try
      {
        // Each load starts as cancelled, and only a successful OK sets the flag.
        this._isOK = false;

        // nullだったら処理を抜ける
        if (this._QuoteNo == null)
        {
          return;
        }

        // Entries fill boxes 1 to 4 by index, and any entries past index 3 are ignored. For
        // example, a list of five fills all four boxes and drops the fifth.
        for (int i = 0; i < this._QuoteNo.Count; i++)
        {
          switch (i)
      	  {
            case 0:
              this.txt_QuoteNo1.Text = this._QuoteNo[i];
              break;
            case 1:
              this.txt_QuoteNo2.Text = this._QuoteNo[i];
              break;
            case 2:
              this.txt_QuoteNo3.Text = this._QuoteNo[i];
              break;
            case 3:
              this.txt_QuoteNo4.Text = this._QuoteNo[i];
              break;
      	  }
        }
      }
      catch (Exception ex)
      {
        this.ShowErroeMessageBox(ex.Message);
      }
    }

    /// <summary>
    /// フォームが解放された後に発生します。
    /// </summary>
    /// <param name="sender">イベントハンドラを呼びだしたクラスのインスタンス</param>
    /// <param name="e">イベント</param>
    private void AddQuoteNoForm_FormClosed(object sender, FormClosedEventArgs e)
    {
      // Any close without a successful OK, including the title-bar button, ends with Cancel.
      if (this._isOK)
      {
        this.DialogResult = DialogResult.OK;
      }
      else
      {
        this.DialogResult = DialogResult.Cancel;
        return;
      }
    }

    /// <summary>
    /// クリアーボタンを押した時
    /// </summary>
    /// <param name="sender">イベントハンドラを呼びだしたクラスのインスタンス</param>
    ///<param name="e">イベント</param>
    private void btn_Clear_Click(object sender, EventArgs e)
    {
      try
      {
        // This is shared by the four clear buttons, and a sender that matches none of them changes
        // nothing.
        Button clickButton = (Button)sender;
        if (clickButton.Name.Equals(this.btn_Clear1.Name))
        {
          this.txt_QuoteNo1.Text = string.Empty;
        }
        else if(clickButton.Name.Equals(this.btn_Clear2.Name))
        {
          this.txt_QuoteNo2.Text = string.Empty;
        }
        else if(clickButton.Name.Equals(this.btn_Clear3.Name))
        {
          this.txt_QuoteNo3.Text = string.Empty;
        }
        else if(clickButton.Name.Equals(this.btn_Clear4.Name))
        {
          this.txt_QuoteNo4.Text = string.Empty;
        }
      }
      catch (Exception ex)
      {
        this.ShowErroeMessageBox(ex.Message);
      }
    }

    /// <summary>
    /// 追加見積書No画面を閉じるとき
    /// </summary>
    /// <param name="sender">イベントハンドラを呼びだしたクラスのインスタンス</param>
    /// <param name="e">イベント</param>
    private void AddQuoteNoForm_FormClosing(object sender, FormClosingEventArgs e)
    {
      try
      {
        // ウィンドウの位置を設定ファイルに保存
        Properties.Settings.Default.Save();
      }
      catch(Exception ex)
      {
        // A save failure is shown here, but the form still closes because the close is not
        // cancelled.
        ShowErroeMessageBox(ex.Message);
      }
    }
  }
}
