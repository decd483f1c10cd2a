/*
 * Opens RegisterForm's sub-windows from the form's own button handlers and checks what each window
 * hands back. Each window is answered by the onDialog callback given to Dialogs. The memo and
 * extra-number windows both refuse text that Shift_JIS cannot encode, showing one message and
 * staying open, then accept corrected text on the second OK. The last two tests close the estimate
 * list without a choice and load an estimate seeded with SQL into the form by number.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using CommonControlsLib.Controls;
using ProcessDirective.SubWindow;
using Xunit;

namespace ProcessDirective.Tests
{
    /// <summary>
    /// RegisterForm's sub-windows: メモ, 追加 (extra estimate numbers), 見積一覧画面 and the estimate it hands back.
    /// </summary>
    public class SubWindowTests
    {
        public SubWindowTests()
        {
            TestEnv.Start();
        }

        [Fact]
        public void The_memo_window_refuses_text_outside_Shift_JIS_and_hands_back_the_memo()
        {
            using (var form = new RegisterForm())
            {
                // SalesMemo is set directly on the form so the memo window's starting text can be
                // checked.
                TestEnv.Set(form, "SalesMemo", "前のメモ");
                string shown = null;
                Action<Form> answer = dialog =>
                {
                    var memo = TestEnv.Get<TextBox>(dialog, "txtMemo");
                    shown = memo.Text;
                    // Hangul cannot be encoded in Shift_JIS, so this OK is refused and the window
                    // stays visible.
                    memo.Text = "한글";
                    TestEnv.Handler(dialog, "btnOK_Click");
                    Assert.True(dialog.Visible);
                    memo.Text = "納品時に連絡";
                    TestEnv.Handler(dialog, "btnOK_Click");
                };
                using (var dialogs = new Dialogs(onDialog: answer))
                {
                    TestEnv.Handler(form, "btnMemo_Click");
                    Assert.Contains("メモに、登録できない文字列が含まれています。", Assert.Single(dialogs.Messages));
                }

                Assert.Equal("前のメモ", shown);
                Assert.Equal("納品時に連絡", TestEnv.Get<string>(form, "SalesMemo"));
            }
        }

        [Fact]
        public void The_extra_number_window_refuses_text_outside_Shift_JIS_and_hands_back_the_numbers()
        {
            using (var form = TestEnv.OpenRegisterForm())
            {
                // A customer is selected before the window is opened, as a user would.
                TestEnv.Get<CustomComboBox>(form, "cmbClient").SelectedIndex = 0;
                Action<Form> answer = dialog =>
                {
                    // Boxes 1 and 3 are filled and box 2 is left empty; the list handed back is
                    // Q-0001 then Q-0003, so the empty box is skipped.
                    TestEnv.Get<TextBox>(dialog, "txt_QuoteNo1").Text = "Q-0001";
                    TestEnv.Get<TextBox>(dialog, "txt_QuoteNo3").Text = "Q-한";
                    TestEnv.Handler(dialog, "btnOK_Click");
                    Assert.True(dialog.Visible);
                    TestEnv.Get<TextBox>(dialog, "txt_QuoteNo3").Text = "Q-0003";
                    TestEnv.Handler(dialog, "btnOK_Click");
                };
                using (var dialogs = new Dialogs(onDialog: answer))
                {
                    TestEnv.Handler(form, "btn_addQuoteNo_Click");
                    Assert.Contains("見積書Noに、登録できない文字列が含まれています。", Assert.Single(dialogs.Messages));
                }

                Assert.Equal(new List<string> { "Q-0001", "Q-0003" }, TestEnv.Get<List<string>>(form, "_retQuoteNo"));
            }
        }

        [Fact]
        public void The_estimate_list_window_opens_and_closes_without_error()
        {
            using (var dialogs = new Dialogs())
            using (var list = new QuoteDataReferenceForm())
            {
                list.Show();
                Application.DoEvents();
                list.Close();
                Application.DoEvents();

                Assert.Empty(dialogs.Messages);
                // Closed without a choice, the list hands back an empty estimate number.
                Assert.Equal(string.Empty, list.QuoteNum);
            }
        }

        [Fact]
        public void An_estimate_number_fills_the_form_from_the_estimate()
        {
            string no = TestEnv.NewNo("Q");
            // An estimate for customer 2 with sales rep 1, whose 見積内容 becomes the job name.
            TestEnv.Scalar("INSERT INTO 見積管理テーブル (見積番号, 発行年月, 発行連番, 顧客id, 見積内容, 受渡場所, 支払い条件, 営業担当者, 有効期限日数, 有効期限, 備考, 入力者, 見積発行日, 更新日時, 状態フラグ) " +
                "VALUES (@p0, '2612', 1, 2, '試作筐体 一式', 1, 1, 1, 30, CURRENT_DATE + 30, '', 1, CURRENT_DATE, now(), '0')", no);
            // Two detail lines in group 1: 2 × 15000 = 30000 and 3 × 2000 = 6000, which sum to the
            // 36000 expected in the price box.
            TestEnv.Scalar("INSERT INTO 見積明細テーブル (見積番号, グループ番号, シーケンス番号, 品名, 詳細, 数量, 単位, 単価) VALUES " +
                "(@p0, 1, 1, '光造形', 2, 2, 1, 15000), (@p0, 1, 2, '塗装', 14, 3, 1, 2000)", no);

            using (var form = TestEnv.OpenRegisterForm())
            using (var dialogs = new Dialogs())
            {
                // The private loader is called with the number directly, without opening the
                // estimate list.
                TestEnv.Call(form, "getQuoteDataForQuoteNum", no);

                Assert.Empty(dialogs.Messages);
                Assert.Equal(no, TestEnv.Get<TextBox>(form, "txtEstimation").Text);
                Assert.Equal("試作筐体 一式", TestEnv.Get<TextBox>(form, "txtJobName").Text);
                Assert.Equal("有限会社テスト製作所", TestEnv.Get<CustomComboBox>(form, "cmbClient").Text);
                Assert.Equal("1", TestEnv.Get<CustomComboBox>(form, "cmbOperate").SelectedItem.Id);
                Assert.Equal("36000", TestEnv.Get<CustomTextBoxForNumberOnly>(form, "txtEstimationPrize").Text);
            }
        }
    }
}
