/*
 * Enters sales slips into SalesInputForm the way a user does: taking lines in by instruction or
 * estimate number, typing into grid cells and choosing combos, then clicking 登録. The tests then
 * check the saved 売上管理, 売上明細 and 売上マスター rows and the delivery note book. The constructor deletes
 * and reseeds the rows these tests own, so each test starts from order 5101 with estimate Q5A-01
 * (two lines), estimate Q5A-02 for customer 2, and billing party 951 with two cut-off days. The
 * helpers Open, TakeIn, Type, Choose and Register each wrap the form's handlers in
 * TestSupport.Answering; most of them assert that nothing was shown, so an unexpected message
 * fails at the step that raised it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CommonClassLib;
using CommonControlsLib.Controls;
using CommonProcessLib.ExcelOutput;
using Npgsql;
using SalesInput;
using Xunit;

namespace SalesList.Tests
{
    /// <summary>売上入力 (SalesInputForm): a new slip through the form's own handlers, 登録 and the 納品書.
    /// Keys of these tests: 業務id 5101, 指示書no S5A01, 見積番号 Q5A-*, customer and billing party 951.</summary>
    public class SalesInputJobTests
    {
        public SalesInputJobTests()
        {
            TestSupport.InitGlobals();
            // Rows are deleted before they are inserted, so a run that stopped half way leaves
            // nothing that would collide with these fixed keys.
            TestSupport.Sql("DELETE FROM 業務マスター WHERE 業務id = 5101; DELETE FROM 見積明細テーブル WHERE 見積番号 LIKE 'Q5A-%'; DELETE FROM 見積管理テーブル WHERE 見積番号 LIKE 'Q5A-%';" +
                " DELETE FROM 顧客請求先組合せマスター WHERE 顧客id = 951; DELETE FROM 顧客マスター WHERE 顧客id = 951; DELETE FROM 請求先マスター WHERE 請求先no = 951;" +
                // an order with its estimate for customer 1 / billing party 1, and an estimate for customer 2 / billing party 2
                " INSERT INTO 業務マスター (業務id, 指示書no, 見積書no, 顧客id, 売上連絡用メモ) VALUES (5101, 'S5A01', 'Q5A-01', 1, '月末締め');" +
                " INSERT INTO 見積管理テーブル (見積番号, 顧客id, 請求先no, 営業担当者) VALUES ('Q5A-01', 1, 1, 1), ('Q5A-02', 2, 2, 1);" +
                " INSERT INTO 見積明細テーブル VALUES ('Q5A-01', 1, 1, '筐体', 1, '3Dデータ作成', 2, 1, 1000), ('Q5A-01', 1, 2, '筐体', 2, '光造形', 1, 2, 2500)," +
                "  ('Q5A-02', 1, 1, 'ケース', 14, 'その他', 4, 3, 250);" +
                // a billing party with two cut-off days (10th, 25th), paid on the 5th of the same month, rounding up
                " INSERT INTO 請求先マスター (請求先no, 請求先名, 郵便番号, 住所1, 税率, 端数処理, 敬称, 締日1, 締日2, 課税方法, 回収予定月数, 回収予定日数, 専用伝票)" +
                "  VALUES (951, '二回締め商事', '100-0005', '東京都千代田区丸の内1-1', 1, 3, 1, '10', '25', 1, 0, 5, '0');" +
                " INSERT INTO 顧客マスター (顧客id, 会社名, 得意先コード) VALUES (951, '二回締め商事', '5A951'); INSERT INTO 顧客請求先組合せマスター VALUES (951, 951);");
        }

        /// <summary>The entry form after its Load, with a window handle as on screen (the grid posts work to it).</summary>
        static SalesInputForm Open()
        {
            var form = new SalesInputForm();
            // Reading Handle creates the window handle without showing the form.
            Assert.NotEqual(IntPtr.Zero, form.Handle);
            Assert.Empty(TestSupport.Answering(() => TestSupport.Call(form, "SalesInputForm_Load", form, EventArgs.Empty)));
            return form;
        }

        /// <summary>
        /// A short form of TestSupport.Get for the form's private controls.
        /// </summary>
        static T C<T>(SalesInputForm form, string name) { return TestSupport.Get<T>(form, name); }

        static List<string> Click(SalesInputForm form, string handler, object args = null)
        {
            // Handlers that take other arguments, such as the Validating handlers that need a
            // CancelEventArgs, pass their own.
            return TestSupport.Answering(() => TestSupport.Call(form, handler, form, args ?? EventArgs.Empty));
        }

        /// <summary>Takes lines in as the user does with the 取込 button beside the box.</summary>
        static void TakeIn(SalesInputForm form, string box, string handler, string numbers)
        {
            // The box can hold several numbers separated by line breaks, as the test with two
            // estimates does.
            C<TextBox>(form, box).Text = numbers;
            Assert.Empty(Click(form, handler));
        }

        /// <summary>Types text into a grid cell as the user does: begin edit, type (in a list: the entry of that name chosen, none: left as shown), end edit.</summary>
        static void Type(SalesInputForm form, int row, string column, string text)
        {
            var grid = C<DataGridView>(form, "grid");
            Assert.Empty(TestSupport.Answering(() =>
            {
                // The cell is made current first, because BeginEdit works on the current cell.
                grid.CurrentCell = grid[column, row];
                grid.BeginEdit(true);
                var list = grid.EditingControl as ComboBox;
                // A text cell gets the text directly. In a combo column, FindStringExact gives the
                // index of the exactly matching entry, and a null text leaves the list as opened,
                // which is like dropping it down without choosing anything.
                if (list == null) grid.EditingControl.Text = text;
                else if (text != null) list.SelectedIndex = list.FindStringExact(text);
                grid.EndEdit();
                // DoEvents runs work the grid posted to the form while still inside Answering, so
                // a message raised by that work is still caught.
                Application.DoEvents();
            }));
        }

        static void Choose(SalesInputForm form, string combo, string id)
        {
            C<CustomComboBox>(form, combo).ItemSelect(id);
            // ItemSelect sets the value in code, which does not raise SelectionChangeCommitted, so
            // the handler is called by hand as a user's choice would call it.
            Assert.Empty(Click(form, combo + "_SelectionChangeCommitted"));
        }

        /// <summary>Clicks 登録 as staff 1, answering 納品書を出力しますか？ with print and every other question with Yes; returns the texts shown.</summary>
        static List<string> Register(SalesInputForm form, bool print)
        {
            List<string> shown = null;
            TestSupport.WithCommandLine(new[] { "PayMaster.exe", "1" }, () =>
                shown = TestSupport.Answering(() => TestSupport.Call(form, "btn_Registration_Click", form, EventArgs.Empty),
                    f => f.DialogResult = !print && TestSupport.Get<string>(f, "msgbox_text") == "納品書を出力しますか？" ? DialogResult.No : DialogResult.Yes));
            return shown;
        }

        /// <summary>
        /// The slip number the form shows after 登録 is the key used to read its rows back.
        /// </summary>
        static int Slip(SalesInputForm form) { return int.Parse(C<TextBox>(form, "tbx_SlipNum").Text); }

        static int SlipCount() { return Convert.ToInt32(TestSupport.Sql("SELECT count(*) FROM 売上管理テーブル").Rows[0][0]); }

        static string[] Lines(int slip, string columns)
        {
            // Each line's columns are joined with |, ordered by 詳細番号, for example
            // 筐体,3Dデータ作成|1|2|1|1000|1100|S5A01.
            return TestSupport.Sql("SELECT " + columns + " FROM 売上明細テーブル WHERE 伝票番号 = " + slip + " ORDER BY 詳細番号").Rows.Cast<DataRow>()
                .Select(r => string.Join("|", r.ItemArray)).ToArray();
        }

        /// <summary>The cells of the first sheet of a written book, by (row, column) as the code counts them.</summary>
        static Func<int, int, string> Book(string path, out int sheets)
        {
            var xls = new ExcelObject(false, false, path);
            try
            {
                sheets = xls.getSheetCount();
                var cells = new Dictionary<Tuple<int, int>, string>();
                // A 40 × 70 block is copied into the dictionary before Release, so the returned
                // lookup needs no open book; asking for a cell outside that block throws
                // KeyNotFoundException.
                for (int r = 1; r <= 40; r++) for (int c = 1; c <= 70; c++) cells[Tuple.Create(r, c)] = xls.getCellData(r, c);
                return (r, c) => cells[Tuple.Create(r, c)];
            }
            finally { xls.Release(); }
        }

        [Fact]
        public void NewSlipTakenInByInstructionNumberIsSavedWithItsSalesMaster()
        {
            using (var form = Open())
            {
                // Taking in order S5A01 brings in Q5A-01's two lines.
                TakeIn(form, "lbx_InstructionsNumber", "btn_InstructionsNumber_Click", "S5A01");

                Assert.Contains("登録が完了しました", Register(form, false));

                int slip = Slip(form);
                var head = TestSupport.Sql("SELECT 指示書番号, 見積番号, \"顧客ID\", 請求先no, 営業担当者, 課税方法, 伝票発行状態, 登録状態, 入力者 FROM 売上管理テーブル WHERE 伝票番号 = " + slip).Rows[0];
                // The head row holds S5A01, Q5A-01, customer 1, billing party 1, sales staff 1,
                // taxation 1, 伝票発行状態 0 because no note was printed, 登録状態 1, and 入力者 1 from the
                // command line.
                Assert.Equal("S5A01|Q5A-01|1|1|1|1|0|1|1", string.Join("|", head.ItemArray));
                // The item name joins the estimate's two names with a comma, and the taxed price
                // adds 10%: 1000 becomes 1100 and 2500 becomes 2750.
                Assert.Equal(new[] { "筐体,3Dデータ作成|1|2|1|1000|1100|S5A01", "筐体,光造形|2|1|2|2500|2750|S5A01" },
                    Lines(slip, "品名, 詳細内容, 数量, 単位, 単価, 税込み単価, 指示書no"));
                var master = TestSupport.Sql("SELECT 業務id, 工程, 数量, \"@\" FROM 売上マスター JOIN 売上詳細マスター USING (売上id) WHERE 伝票番号 = " + slip + " ORDER BY 売上詳細id");
                // Each line also goes to 売上マスター under order 5101, with its process name.
                Assert.Equal(new[] { "5101|設計|2|1000", "5101|造形|1|2500" }, master.Rows.Cast<DataRow>().Select(r => string.Join("|", r.ItemArray)));
            }
        }

        [Fact]
        public void ConfirmedSlipWritesTheDeliveryNoteIntoTheNasMonthFolder()
        {
            // The settings' NAS folder is created so that the note is expected there and not in
            // the local fallback.
            Directory.CreateDirectory(Globals.InitParam.NAS.GeneralAffairsPath);
            using (var form = Open())
            {
                TakeIn(form, "lbx_InstructionsNumber", "btn_InstructionsNumber_Click", "S5A01");
                C<RadioButton>(form, "rdb_Confirm").Checked = true;
                var grid = C<DataGridView>(form, "grid");
                // After the take-in, the detail and unit columns show names rather than ids.
                Assert.Equal("設計 個 光造形 式", string.Join(" ", grid["clm_Detail", 0].FormattedValue, grid["clm_Unit", 0].FormattedValue, grid["clm_Detail", 1].FormattedValue, grid["clm_Unit", 1].FormattedValue));

                Assert.Contains("納品書を出力しますか？", Register(form, true));

                int slip = Slip(form);
                DateTime today = DateTime.Today;
                // The year folder counts business years from June: a date before June uses the
                // previous year's last two digits, so March 2027 goes under 26年度 and then 2027年3月.
                string path = Path.Combine(Directory.GetCurrentDirectory(), "nas", "GeneralAffairs", (today.Month < 6 ? today.Year - 1 : today.Year) % 100 + "年度",
                    today.Year + "年" + today.Month + "月", string.Format("{0}_株式会社サンプル工業_{1:yyyyMMdd}_原価登録_◯.xls", slip, today));
                int sheets;
                var cell = Book(path, out sheets);
                Assert.Equal(1, sheets);
                // Row 5 holds the customer with 御中 in column 4 and the slip number in column 61.
                Assert.Equal("株式会社サンプル工業 御中", cell(5, 4));
                Assert.Equal(slip.ToString(), cell(5, 61));
                // The second line sits on row 17, and its price is written with a full-width
                // comma.
                Assert.Equal("筐体,光造形", cell(17, 4));
                Assert.Equal("式", cell(17, 37));
                Assert.Equal("￥2，500", cell(17, 50));
                // The total is (2 × 1,000 + 1 × 2,500) × 1.1 = 4,950.
                Assert.Equal("\\ 4，950", cell(34, 59));
                // Printing the note sets 伝票発行状態 to 1.
                Assert.Equal(1, TestSupport.Sql("SELECT 伝票発行状態 FROM 売上管理テーブル WHERE 伝票番号 = " + slip).Rows[0][0]);
            }
        }

        [Fact]
        public void ADiscountAfterAFullLastPageOfTheDeliveryNoteGoesOnANewPage()
        {
            Directory.CreateDirectory(Globals.InitParam.NAS.GeneralAffairsPath);
            // 42 lines fill the first page (18) and the second (24)
            TestSupport.Sql("INSERT INTO 見積管理テーブル (見積番号, 顧客id, 請求先no, 営業担当者) VALUES ('Q5A-03', 1, 1, 1); INSERT INTO 見積明細テーブル VALUES " +
                string.Join(",", Enumerable.Range(1, 42).Select(i => "('Q5A-03', 1, " + i + ", '部品" + i + "', 1, '3Dデータ作成', 1, 1, 100)")));
            using (var form = Open())
            {
                TakeIn(form, "tbx_EstimateNum", "btn_EstimateNum_Click", "Q5A-03");
                // A discount of 100 adds one more line after the 42.
                C<TextBox>(form, "tbx_Discount").Text = "100";
                C<RadioButton>(form, "rbt_Dummy").Checked = true;
                C<RadioButton>(form, "rdb_Confirm").Checked = true;

                Assert.Contains("納品書を出力しますか？", Register(form, true));

                // The note's path is not built here: the test takes the only .xls under the
                // working folder that starts with the slip number, and Single fails if there are
                // none or several.
                string path = Directory.GetFiles(Directory.GetCurrentDirectory(), Slip(form) + "_*.xls", SearchOption.AllDirectories).Single();
                var book = new ExcelObject(false, false, path);
                try
                {
                    Assert.Equal(3, book.getSheetCount());
                    book.ActivateSheet(2);
                    Assert.Equal("部品42,3Dデータ作成", book.getCellData(25, 4));
                    book.ActivateSheet(3);
                    Assert.Equal("出精値引き", book.getCellData(25, 4));
                }
                finally
                {
                    book.Release();
                }
            }
        }

        [Fact]
        public void LinesTakenInKeepTheirInstructionNumberWhenTheMemoNamesIt()
        {
            // With the memo now naming S5A01, the lines are expected to keep S5A01 as their 指示書no.
            TestSupport.Sql("UPDATE 業務マスター SET 売上連絡用メモ = 'S5A01は月末締め' WHERE 業務id = 5101");
            using (var form = Open())
            {
                TakeIn(form, "lbx_InstructionsNumber", "btn_InstructionsNumber_Click", "S5A01");

                Assert.Contains("登録が完了しました", Register(form, false));

                Assert.Equal(new[] { "S5A01", "S5A01" }, Lines(Slip(form), "指示書no"));
            }
        }

        [Fact]
        public void ANewInstructionNumberTypedIntoASavedSlipLeavesTheNextSlipsSalesMasterAlone()
        {
            // A second order, 5102 (S5A02), on the same estimate is recreated so that its id is
            // free.
            TestSupport.Sql("DELETE FROM 業務マスター WHERE 業務id = 5102; INSERT INTO 業務マスター (業務id, 指示書no, 見積書no, 顧客id) VALUES (5102, 'S5A02', 'Q5A-01', 1)");
            var slips = new List<int>();
            // Two slips come from the same order; the second shows whether editing the first one
            // touches its sales master.
            for (int i = 0; i < 2; i++)
            {
                using (var form = Open())
                {
                    TakeIn(form, "lbx_InstructionsNumber", "btn_InstructionsNumber_Click", "S5A01");
                    Assert.Contains("登録が完了しました", Register(form, false));
                    slips.Add(Slip(form));
                }
            }
            // the first slip opened again as 売上一覧's 編集 opens it, a line of S5A02 typed below its two lines, then 登録
            using (var form = new SalesInputForm())
            {
                string[] columns = { "clm_Detail", "clm_InstructionsNumber", "clm_ModelName", "clm_Quantity", "clm_Unit", "clm_UnitPrice" };
                string[] line = { "設計", "S5A02", "図面", "1", "式", "500" };
                // ShowDialog(slips[0]) opens the saved slip, and the callback types and registers
                // from inside the dialog. Any other window the callback gets is a message box,
                // answered as Register answers them.
                TestSupport.Answering(() => form.ShowDialog(slips[0]), f =>
                {
                    if (f != form) f.DialogResult = TestSupport.Get<string>(f, "msgbox_text") == "納品書を出力しますか？" ? DialogResult.No : DialogResult.Yes;
                    else
                    {
                        // The new line goes in row 2, below the slip's two saved lines.
                        for (int col = 0; col < columns.Length; col++) Type(form, 2, columns[col], line[col]);
                        Register(form, false);
                    }
                });
            }

            // Counts the sales detail rows of one slip for each order.
            Func<int, string[]> groups = slip => TestSupport.Sql("SELECT 業務id, count(*) FROM 売上マスター JOIN 売上詳細マスター USING (売上id) WHERE 伝票番号 = " + slip +
                " GROUP BY 業務id ORDER BY 業務id").Rows.Cast<DataRow>().Select(r => string.Join("|", r.ItemArray)).ToArray();
            // The first slip gains one 5102 row beside its two 5101 rows, while the second slip
            // still has only its two.
            Assert.Equal(new[] { "5101|2", "5102|1" }, groups(slips[0]));
            Assert.Equal(new[] { "5101|2" }, groups(slips[1]));
        }

        [Fact]
        public void DollarSlipWritesTheEnglishDeliveryNoteLocallyWhenTheNasIsMissing()
        {
            // The NAS is pointed at a folder that does not exist, so the note is written to the
            // local output folder.
            Globals.InitParam.NAS.GeneralAffairsPath = ".\\nas\\NoShare5A";
            using (var form = Open())
            {
                TakeIn(form, "tbx_EstimateNum", "btn_EstimateNum_Click", "Q5A-02");
                // With taxation method 3, the estimate's 4 × 250 line totals $ 1,000.00 and no tax
                // is added.
                Choose(form, "cmb_TaxationMethod", "3");
                C<RadioButton>(form, "rbn_Dol").Checked = true;
                C<RadioButton>(form, "rbt_Dummy").Checked = true;
                C<RadioButton>(form, "rdb_Confirm").Checked = true;
                Assert.Equal("$ 1,000.00", C<TextBox>(form, "tbx_TotalTax").Text);

                // The message starts with the missing path.
                Assert.Contains(Register(form, true), t => t.StartsWith(".\\nas\\NoShare5Aは存在しません"));

                int slip = Slip(form);
                // The local note goes under OutPutDir\納品書一覧, named with the billing party and
                // ending in English.
                string path = Path.Combine(Directory.GetCurrentDirectory(), "OutPutDir", "納品書一覧",
                    string.Format("{0}_有限会社テスト製作所_{1:yyyyMMdd}_お客様登録_◯English.xls", slip, DateTime.Today));
                int sheets;
                var cell = Book(path, out sheets);
                // The English template has its title at row 1, column 30, and the country in row
                // 5.
                Assert.Equal("DELIVERY NOTE", cell(1, 30));
                Assert.Equal("日本", cell(5, 4));
                Assert.Equal("ケース,その他", cell(16, 4));
                Assert.Equal("$1，000．00", cell(16, 50));
                Assert.Equal("$ 1，000．00", cell(34, 59));
                // The slip is saved in dollars (通貨フラグ 1) with taxation 3 and billing party 2 from
                // the estimate.
                Assert.Equal("1|3|2", string.Join("|", TestSupport.Sql("SELECT 通貨フラグ, 課税方法, 請求先no FROM 売上管理テーブル WHERE 伝票番号 = " + slip).Rows[0].ItemArray));
            }
        }

        [Fact]
        public void DetailAndUnitChosenInTheFirstAndSecondTypedLineAreSavedAsTheirIds()
        {
            using (var form = Open())
            {
                // A customer is typed by code and validated as leaving the box would validate it,
                // with no lines taken in.
                C<TextBox>(form, "tbx_CustomerCode").Text = "1001";
                Assert.Empty(Click(form, "tbx_CustomerCode_Validating", new CancelEventArgs()));
                Choose(form, "cmb_Sales", "1");
                C<RadioButton>(form, "rbt_Real").Checked = true;
                string[] columns = { "clm_Detail", "clm_InstructionsNumber", "clm_ModelName", "clm_Quantity", "clm_Unit", "clm_UnitPrice" };
                // Row 0 is 設計 with 式, and row 1 is 光造形 with 台.
                string[][] lines = { new[] { "設計", "S5A01", "図面", "1", "式", "1000" }, new[] { "光造形", "S5A01", "筐体", "2", "台", "2500" } };
                for (int row = 0; row < 2; row++)
                {
                    for (int col = 0; col < columns.Length; col++) Type(form, row, columns[col], lines[row][col]);
                }

                Assert.Contains("登録が完了しました", Register(form, false));
                // The choices are saved as ids: 設計 1 and 式 2, then 光造形 2 and 台 3.
                Assert.Equal(new[] { "1|2", "2|3" }, Lines(Slip(form), "詳細内容, 単位"));
            }
        }

        [Fact]
        public void OpeningAUnitListWithoutChoosingKeepsTheValueAndALineWithoutUnitSaves()
        {
            using (var form = Open())
            {
                TakeIn(form, "lbx_InstructionsNumber", "btn_InstructionsNumber_Click", "S5A01");
                // Row 0 chooses 台, and row 1 opens its unit list and leaves it as it is.
                Type(form, 0, "clm_Unit", "台");
                Type(form, 1, "clm_Unit", null);
                C<RadioButton>(form, "rbt_Dummy").Checked = true;
                // A third line is typed with no unit at all.
                Type(form, 2, "clm_ModelName", "送料");
                Type(form, 2, "clm_Quantity", "1");
                Type(form, 2, "clm_Unit", null);
                Type(form, 2, "clm_UnitPrice", "500");

                Assert.Contains("登録が完了しました", Register(form, false));
                // 台 is saved as 3, row 1 keeps the unit 2 it got from the take-in, and the line
                // with no unit saves 0.
                Assert.Equal(new[] { "3", "2", "0" }, Lines(Slip(form), "単位"));
            }
        }

        [Fact]
        public void CheckedMistakesShowTheirMessageAndSaveNothing()
        {
            int before = SlipCount();
            using (var form = Open())
            {
                C<TextBox>(form, "tbx_CustomerCode").Text = "1001";
                Assert.Empty(Click(form, "tbx_CustomerCode_Validating", new CancelEventArgs()));
                Choose(form, "cmb_Sales", "1");

                // An empty grid is refused first.
                Assert.Contains("登録できるデータがありません", Register(form, false));

                TakeIn(form, "lbx_InstructionsNumber", "btn_InstructionsNumber_Click", "S5A01");
                // The second line's order number is then changed to one that does not exist, and
                // the message names that row.
                Type(form, 1, "clm_InstructionsNumber", "S5A99");
                Assert.Contains("指示書番号の2行目。存在しない指示書番号です", Register(form, false));
            }
            // Neither attempt added a slip.
            Assert.Equal(before, SlipCount());
        }

        [Fact]
        public void EstimatesOfDifferentCustomersAreNotTakenIn()
        {
            using (var form = Open())
            {
                // Q5A-01 belongs to customer 1 and Q5A-02 to customer 2.
                C<TextBox>(form, "tbx_EstimateNum").Text = "Q5A-01\r\nQ5A-02";

                Assert.Contains("顧客IDが一致しません", Click(form, "btn_EstimateNum_Click"));
                // No line was taken in, so the grid still has only the one row it had after Load.
                Assert.Equal(1, C<DataGridView>(form, "grid").Rows.Count);
            }
        }

        [Fact]
        public void AutoButtonsSetBillingAndPaymentDatesFromTheCutoffTerms()
        {
            using (var form = Open())
            {
                var document = C<CustomDateTimePicker>(form, "dtp_DocumentDate");
                // Sets the document date, runs both auto buttons and returns the billing and
                // payment dates they chose.
                Func<DateTime, string> dates = day =>
                {
                    document.Value = day;
                    Assert.Empty(Click(form, "btn_CutoffDateAuto_Click"));
                    Assert.Empty(Click(form, "btn_DatePaymentAuto_Click"));
                    return string.Format("{0:yyyy-MM-dd} {1:yyyy-MM-dd}", C<CustomDateTimePicker>(form, "dtp_BillingDate").Value, C<CustomDateTimePicker>(form, "dtp_DatePayment").Value);
                };
                // billing party 1: cut-off 31 (the month's end), paid the next month on the 31st (its end)
                C<TextBox>(form, "tbx_CustomerCode").Text = "1001";
                Assert.Empty(Click(form, "tbx_CustomerCode_Validating", new CancelEventArgs()));
                // For 10 Feb 2027 the month-end cut-off is 28 Feb and payment falls on 31 Mar.
                Assert.Equal("2027-02-28 2027-03-31", dates(new DateTime(2027, 2, 10)));
                // billing party 951, picked by the customer's name: cut-off 10th and 25th, paid on the 5th of the same month or else the next
                C<CustomComboBox>(form, "cmb_CustomerName").ItemSelect("5A951");
                // Picking the customer by its code in the name combo also fills in billing party
                // 951.
                Assert.Equal("951", C<TextBox>(form, "txb_Billing").Text);
                // Jan 8 gives cut-off Jan 10 and payment Feb 5; Jan 15 gives Jan 25 and Feb 5; Jan
                // 28 is past both cut-offs, so it gives Feb 10 and Mar 5.
                Assert.Equal("2027-01-10 2027-02-05", dates(new DateTime(2027, 1, 8)));
                Assert.Equal("2027-01-25 2027-02-05", dates(new DateTime(2027, 1, 15)));
                Assert.Equal("2027-02-10 2027-03-05", dates(new DateTime(2027, 1, 28)));
            }
        }

        [Fact]
        public void TaxIsRoundedByTheBillingPartysFractionRule()
        {
            using (var form = Open())
            {
                C<TextBox>(form, "tbx_CustomerCode").Text = "1001";
                Assert.Empty(Click(form, "tbx_CustomerCode_Validating", new CancelEventArgs()));
                Type(form, 0, "clm_ModelName", "部品");
                Type(form, 0, "clm_Quantity", "1");
                Type(form, 0, "clm_UnitPrice", "105");
                // billing party 1 cuts the fraction off: 10.5 → 10
                Assert.Equal("\\ 10 \\ 115", C<TextBox>(form, "txb_Amount_Hidde").Text + " " + C<TextBox>(form, "tbx_TotalAmount").Text);

                // Switching the customer to 1002 recomputes the tax with billing party 2's rule.
                C<TextBox>(form, "tbx_CustomerCode").Text = "1002";
                Assert.Empty(Click(form, "tbx_CustomerCode_Validating", new CancelEventArgs()));
                // billing party 2 rounds it half up: 10.5 → 11
                Assert.Equal("\\ 11 \\ 116", C<TextBox>(form, "txb_Amount_Hidde").Text + " " + C<TextBox>(form, "tbx_TotalAmount").Text);
            }
        }

        [Fact]
        public void TaxPerSlipRoundsTheSumWhereTaxPerLineRoundsEachLine()
        {
            using (var form = Open())
            {
                C<TextBox>(form, "tbx_CustomerCode").Text = "1001";
                Assert.Empty(Click(form, "tbx_CustomerCode_Validating", new CancelEventArgs()));
                for (int i = 0; i < 2; i++)
                {
                    Type(form, i, "clm_ModelName", "部品");
                    Type(form, i, "clm_Quantity", "1");
                    Type(form, i, "clm_UnitPrice", "105");
                }
                // Taxed per line, each 10.5 is cut to 10, so the tax is 20.
                Assert.Equal("\\ 20", C<TextBox>(form, "txb_Amount_Hidde").Text);

                // Category 2 taxes the whole slip: 210 × 10% = 21, giving a total of 231.
                Choose(form, "cmb_TaxCategory", "2");
                Assert.Equal("\\ 21 \\ 231", C<TextBox>(form, "txb_Amount_Hidde").Text + " " + C<TextBox>(form, "tbx_TotalAmount").Text);
            }
        }

        [Fact]
        public void ExchangeRateConvertsTheTypedPriceAndKeepsItAsTheDollarPrice()
        {
            using (var form = Open())
            {
                C<TextBox>(form, "tbx_CustomerCode").Text = "1001";
                Assert.Empty(Click(form, "tbx_CustomerCode_Validating", new CancelEventArgs()));
                Choose(form, "cmb_Sales", "1");
                // Taxation method 3 adds no tax here, so the total equals the converted amount.
                Choose(form, "cmb_TaxationMethod", "3");
                C<RadioButton>(form, "rbt_Dummy").Checked = true;
                Type(form, 0, "clm_ModelName", "Lens");
                Type(form, 0, "clm_Quantity", "3");
                Type(form, 0, "clm_UnitPrice", "12.5");
                C<TextBox>(form, "tbx_Rate").Text = "150";

                // The rate button converts the typed 12.5 at 150: 1,875 per unit, and 3 × 1,875 =
                // 5,625.
                Assert.Empty(Click(form, "btn_Rate_Click"));
                Assert.Equal("\\ 5,625", C<TextBox>(form, "tbx_TotalTax").Text);
                Assert.Contains("登録が完了しました", Register(form, false));

                int slip = Slip(form);
                // The yen price is saved as 単価, and the typed dollar price as ドル単価.
                Assert.Equal(new[] { "Lens|3|1875|12.5" }, Lines(slip, "品名, 数量, 単価, ドル単価"));
                // The slip stays in yen (通貨フラグ 0) and keeps the rate of 150.
                Assert.Equal("0|150", string.Join("|", TestSupport.Sql("SELECT 通貨フラグ, 為替レート FROM 売上管理テーブル WHERE 伝票番号 = " + slip).Rows[0].ItemArray));
            }
        }

        [Fact]
        public void CopiedLinesArePastedAndDeletedLinesAreNotSaved()
        {
            using (var form = Open())
            {
                TakeIn(form, "lbx_InstructionsNumber", "btn_InstructionsNumber_Click", "S5A01");
                var grid = C<DataGridView>(form, "grid");
                var menu = C<ContextMenuStrip>(form, "cms_gridMenu");
                grid.ClearSelection();
                grid.Rows[0].Selected = true;
                // Menu item 0 copies the selected row 0.
                Assert.Empty(TestSupport.Answering(() => menu.Items[0].PerformClick()));
                grid.CurrentCell = grid[0, 1];
                // Menu item 1 pastes at the current row 1, leaving the copy at index 1 and 光造形 at
                // index 2.
                Assert.Empty(TestSupport.Answering(() => menu.Items[1].PerformClick()));
                // the user selects the last line (光造形) and presses Delete: the form sees the key first, then the grid drops the row
                grid.ClearSelection();
                grid.Rows[2].Selected = true;
                form.ActiveControl = grid;
                Assert.Empty(Click(form, "SalesInputForm_KeyDown", new KeyEventArgs(Keys.Delete)));
                grid.Rows.RemoveAt(2);

                Assert.Contains("登録が完了しました", Register(form, false));

                int slip = Slip(form);
                Assert.Equal(new[] { "1|筐体,3Dデータ作成|2|1000", "2|筐体,3Dデータ作成|2|1000" }, Lines(slip, "詳細番号, 品名, 数量, 単価"));
                // Only two sales detail rows are made, and none is made for the deleted line.
                Assert.Equal(2, TestSupport.Sql("SELECT 売上詳細id FROM 売上マスター JOIN 売上詳細マスター USING (売上id) WHERE 伝票番号 = " + slip + " GROUP BY 売上詳細id").Rows.Count);
            }
        }
    }
}
