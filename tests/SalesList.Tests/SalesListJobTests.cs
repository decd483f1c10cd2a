/*
 * Drives the sales list form end to end against a live PostgreSQL database and a temporary folder,
 * pressing its handlers as a user would and then checking grid cells, database rows and written
 * Excel and text files. The constructor seeds billing parties and customers 5301 and 5302, and
 * each slip a test creates carries the per-instance key as its 見積番号. The Search helper filters on
 * that key, so each test sees only its own slips even when older rows remain. Each test follows
 * the same order: create slips, Open, Search, Tick, Click a handler, then assert.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using CommonClassLib;
using CommonClassLib.Db;
using CommonControlsLib.Controls;
using CommonProcessLib.ExcelOutput;
using Npgsql;
using Xunit;

namespace SalesList.Tests
{
    /// <summary>売上一覧 (SalesListForm): search, 編集, 削除, 請求書発行, 一覧印刷, 弥生エクスポート through the form's own handlers.
    /// Billing parties and customers 5301-5302 and search pattern 5301 belong to these tests; each test finds its own slips by a unique 見積番号.</summary>
    public class SalesListJobTests : IDisposable
    {
        /// <summary>
        /// Scratch folder for files a test asks the form to write; the GUID makes it unique per
        /// instance, and Dispose deletes it with its contents.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "SalesListJobTests-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// "LB" plus eight hex characters of a new GUID; it is written into every slip as 見積番号 and
        /// typed into the search box, so a search returns only this instance's slips.
        /// </summary>
        readonly string key = "LB" + Guid.NewGuid().ToString("N").Substring(0, 8);

        /// <summary>
        /// xUnit builds a new instance for every test, so this setup runs, and dir and key are new,
        /// once per test.
        /// </summary>
        public SalesListJobTests()
        {
            // Globals must be initialised first, because BillPath on the next line and every
            // DBAccess(Globals.InitParam) read from it.
            TestSupport.InitGlobals();
            // Created here because Dispose deletes it recursively and would throw if it did not
            // exist.
            Directory.CreateDirectory(dir);
            // the NAS share of Setting.ini, beside the program as its build makes it
            Directory.CreateDirectory(Globals.InitParam.NAS.BillPath);
            // ON CONFLICT DO NOTHING lets every test instance run the same inserts without failing
            // on rows an earlier run left behind; the masters are reused and never cleaned up.
            TestSupport.Sql("INSERT INTO 請求先マスター (請求先no, 請求先名, 郵便番号, 住所1, 住所2, 国名, 端数処理, 敬称, 締日1, 課税方法, 回収種別, 専用伝票) VALUES" +
                " (5301, '株式会社B商事', '100-0005', '東京都千代田区丸の内1-1', '', '日本', 2, 1, '31', 1, '振込', '0')," +
                " (5302, '有限会社B工房', '530-0005', '大阪府大阪市北区1-1', '', '日本', 2, 2, '0', 1, '手形', '0') ON CONFLICT DO NOTHING;" +
                " INSERT INTO 顧客マスター (顧客id, 会社名, 得意先コード) VALUES (5301, 'B商事 開発部', 'B5301'), (5302, 'B工房', 'B5302') ON CONFLICT DO NOTHING;" +
                " INSERT INTO 顧客請求先組合せマスター VALUES (5301, 5301), (5302, 5302) ON CONFLICT DO NOTHING");
        }

        public void Dispose()
        {
            Directory.Delete(dir, true);
        }

        /// <summary>A confirmed yen slip (税抜, 原価登録, 送付◯) saved with DBAccess as the entry form saves it; lines are (品名, 数量, 単価).</summary>
        int Slip(int billing, DateTime date, DateTime billingDate, params object[][] lines)
        {
            // Each call opens its own connection and closes it in the finally block, even when an
            // insert throws partway through the lines.
            var db = new DBAccess(Globals.InitParam);
            db.Connect();
            try
            {
                // The slip number comes from the database sequence, so numbers only grow and tests
                // running side by side never share one.
                int slip = db.Select売上管理テーブルFor伝票番NextVal();
                // The billing party id is passed twice, and key goes in as the estimate number
                // that Search filters on; the third date is one month after the billing date.
                db.Insert売上管理テーブル(slip, "", billing, 1, date, billingDate, billingDate.AddMonths(1), "1", 1, 0, 1, billing, "", key, 1, 0, 0, null, 1, 1);
                // Detail lines are numbered from 1 in the order given, each line being {品名, 数量,
                // 単価}.
                for (int i = 0; i < lines.Length; i++)
                {
                    double price = Convert.ToDouble(lines[i][2]);
                    // The second price argument is price × 1.1, so a 1000 line also stores 1100;
                    // the tax-inclusive totals asserted below, such as 3,850 for 2000 + 1500,
                    // follow from this factor.
                    db.Insert売上明細テーブル(slip, i + 1, (string)lines[i][0], "", (int)lines[i][1], 1, price, "備考", "", null, price * 1.1, null);
                }
                return slip;
            }
            finally
            {
                db.Disconnect();
            }
        }

        /// <summary>
        /// Runs the Load handler directly and asserts that no message box text appears, so a load
        /// that reports an error fails the test here and not in a later assertion.
        /// </summary>
        static SalesListForm Open()
        {
            var form = new SalesListForm();
            Assert.Empty(TestSupport.Answering(() => TestSupport.Call(form, "SalesListForm_Load", form, EventArgs.Empty)));
            return form;
        }

        /// <summary>
        /// Short form of TestSupport.Get, which fetches a named member of the form, usually a
        /// control, by name.
        /// </summary>
        static T C<T>(Form form, string name) { return TestSupport.Get<T>(form, name); }

        /// <summary>Runs a handler as staff 1: file dialogs get the path, questions Yes, other windows the look; returns the texts shown.</summary>
        static List<string> Click(Form form, string handler, string path = null, Action<Form> look = null)
        {
            // Stays null only if WithCommandLine never runs the action; every test expects a list
            // back.
            List<string> shown = null;
            // The fake command line is the executable name plus "1", which the handlers read as
            // the staff number.
            TestSupport.WithCommandLine(new[] { "PayMaster.exe", "1" }, () =>
                shown = TestSupport.Answering(() => TestSupport.Call(form, handler, form, EventArgs.Empty), f =>
                {
                    // Windows are recognised by type name: DialogForm is a file dialog that
                    // receives path, MessageBoxForm is a question answered Yes, and any other
                    // window is passed to look when one is given.
                    string name = f.GetType().Name;
                    if (name == "DialogForm") TestSupport.ChooseFile(f, path);
                    else if (name == "MessageBoxForm") f.DialogResult = DialogResult.Yes;
                    else if (look != null) look(f);
                }));
            return shown;
        }

        /// <summary>Searches for this test's slips (見積番号, 納品書 全て, 請求書発行 全て).</summary>
        List<string> Search(SalesListForm form)
        {
            // Setting both "全て" radio buttons keeps delivery-note state and invoice state from
            // hiding slips, so only the key narrows the result.
            C<TextBox>(form, "txb_EstimatedNum").Text = key;
            C<RadioButton>(form, "rdb_All").Checked = true;
            C<RadioButton>(form, "rdb_All2").Checked = true;
            return Click(form, "btn_Search_Click");
        }

        /// <summary>
        /// Single throws when the slip is missing from grid_A or appears twice, which makes a wrong
        /// search result fail at the lookup itself.
        /// </summary>
        static DataGridViewRow Row(SalesListForm form, int slip)
        {
            return C<DataGridView>(form, "grid_A").Rows.Cast<DataGridViewRow>().Single(r => (int)r.Cells["clm_A_SlipNum"].Value == slip);
        }

        /// <summary>Ticks the row's check box as a click does: the cell, then the form's CellContentClick handler.</summary>
        static void Tick(SalesListForm form, params int[] slips)
        {
            var grid = C<DataGridView>(form, "grid_A");
            foreach (int slip in slips)
            {
                DataGridViewRow row = Row(form, slip);
                // Setting Value alone raises no click event, so the handler is called next with
                // the check column and row indexes, the way a real click delivers them.
                row.Cells["clm_A_Check"].Value = true;
                TestSupport.Call(form, "grid_A_CellContentClick", grid, new DataGridViewCellEventArgs(grid.Columns["clm_A_Check"].Index, row.Index));
            }
        }

        static string Cell(string path, int sheet, int row, int col)
        {
            // Opens the workbook with both flags false and reads one cell; Release in finally
            // frees the Excel object even when ActivateSheet or the read throws.
            var book = new ExcelObject(false, false, path);
            try
            {
                // Sheets are numbered from 1 here, the same way the continuation test walks sheets
                // 1 and 2.
                book.ActivateSheet(sheet);
                return book.getCellData(row, col);
            }
            finally
            {
                book.Release();
            }
        }

        static string Invoice(int number)
        {
            // Files are named "<invoice number>_…" anywhere below BillPath, and Single requires
            // exactly one match; a file renamed with the "削除_" prefix no longer starts with the
            // number, so after a reissue only the new file is found.
            return Directory.GetFiles(Globals.InitParam.NAS.BillPath, number + "_*.xls", SearchOption.AllDirectories).Single();
        }

        static DataTable Invoices(params int[] slips)
        {
            // Sorted by invoice number and then slip, so Rows[0] holds the oldest invoice and,
            // after a reissue, its 有効フラグ comes before the new one's.
            return TestSupport.Sql("SELECT 請求書番号, 伝票番号, 有効フラグ FROM 請求書管理テーブル WHERE 伝票番号 IN (" + string.Join(",", slips) + ") ORDER BY 請求書番号, 伝票番号");
        }

        [Fact]
        public void SearchFindsTheSlipsByTheFiltersAndTotalsThem()
        {
            // Slip a is 2 × 1000 = 2000; slip b is 3 × 500 + 10 × 20 = 1700, so both together
            // total 3700.
            int a = Slip(5301, new DateTime(2026, 11, 5), new DateTime(2026, 11, 30), new object[] { "筐体", 2, 1000 });
            int b = Slip(5302, new DateTime(2026, 11, 6), new DateTime(2026, 11, 30), new object[] { "蓋", 3, 500 }, new object[] { "ネジ", 10, 20 });
            using (var form = Open())
            {
                // Narrowing to customer 5302 should leave only slip b, shown with its billing
                // party name and a total of "\ 1,700".
                C<CustomComboBox>(form, "cmb_CustomersData").ItemSelect("5302");

                Assert.Empty(Search(form));

                Assert.Equal(new[] { b }, C<DataGridView>(form, "grid_A").Rows.Cast<DataGridViewRow>().Select(r => (int)r.Cells["clm_A_SlipNum"].Value));
                Assert.Equal("有限会社B工房", Row(form, b).Cells["clm_A_Billing_Name"].Value);
                Assert.Equal(string.Format("\\ {0:#,0}", 1700), C<TextBox>(form, "tbx_TotalAmount").Text);

                // Index 0 clears the customer filter, so both slips return and the total becomes
                // 2000 + 1700 = 3700.
                C<CustomComboBox>(form, "cmb_CustomersData").SelectedIndex = 0;
                Search(form);

                Assert.Equal(new[] { a, b }, C<DataGridView>(form, "grid_A").Rows.Cast<DataGridViewRow>().Select(r => (int)r.Cells["clm_A_SlipNum"].Value).OrderBy(n => n));
                Assert.Equal(string.Format("\\ {0:#,0}", 3700), C<TextBox>(form, "tbx_TotalAmount").Text);
            }
        }

        [Fact]
        public void TaxCategoryThreeTotalsOnlyTheRowsOfTheHighestClaimNumber()
        {
            // Pure data check with no form or database: with TaxCategory 3, only rows whose
            // ClaimNo is the highest, here "2", go into the total.
            var datas = new SalesListDatas { TaxCategory = 3 };
            datas.data.Add(new SalesListData { ClaimNo = "1", Quantity = 1, UnitPriceForTax = 1100, Fraction = 1 });
            datas.data.Add(new SalesListData { ClaimNo = "2", Quantity = 2, UnitPriceForTax = 550, Fraction = 1 });

            // Traced: claim "2" is 2 × 550 = 1100, the value expected, and the claim "1" row is
            // left out of the sum.
            datas.getTotalAmountTaxForNewSlipNum();

            Assert.Equal(1100, datas.TotalAmountTaxForNewSlipNum);
        }

        [Fact]
        public void SavedPatternSetsTheFiltersWithDatesRelativeToToday()
        {
            // Slip dates are set relative to today so the pattern's -3..0 day window holds
            // whenever the test runs: recent is 1 day back, other 2 days back and the third slip
            // 10 days back.
            int recent = Slip(5301, DateTime.Today.AddDays(-1), DateTime.Today, new object[] { "筐体", 1, 800 });
            int other = Slip(5301, DateTime.Today.AddDays(-2), DateTime.Today, new object[] { "別請求", 1, 700 });
            Slip(5301, DateTime.Today.AddDays(-10), DateTime.Today, new object[] { "旧品", 1, 900 });
            // Each of the first two slips gets its own invoice, so a filter on recent's invoice
            // number drops other even though its date is inside the window.
            int invoice = (int)TestSupport.Sql("INSERT INTO 請求書管理テーブル VALUES (nextval('請求書管理テーブル_請求書番号_seq'), " + recent + ", now(), '1') RETURNING 請求書番号").Rows[0][0];
            TestSupport.Sql("INSERT INTO 請求書管理テーブル VALUES (nextval('請求書管理テーブル_請求書番号_seq'), " + other + ", now(), '1')");
            // 済 with that invoice number, the last 3 days of 納品書発行日, billing party 5301
            TestSupport.Sql("DELETE FROM 売上一覧検索パターンテーブル WHERE パターンid = 5301;" +
                " INSERT INTO 売上一覧検索パターンテーブル (パターンid, パターン名称, 見積番号, 請求先, 指示書番号, 請求書番号, 納品書発行状態, 請求書発行, 削除済みを含める, 専用伝票, 通貨," +
                " 納品書発行日開始加減値, 納品書発行日終了加減値) VALUES (5301, 'B 直近3日', '" + key + "', 5301, '', " + invoice + ", '2', '0', '1', '2', '0', -3, 0)");
            // The third slip falls outside the -3 day start offset and other fails the invoice
            // filter, so recent should be the only row.
            using (var form = Open())
            {
                C<CustomComboBox>(form, "cmb_SearchPattern").ItemSelect("5301");

                // The pattern is applied by its SelectionChangeCommitted handler, not by
                // ItemSelect alone, and then the search runs with the filters it loaded.
                Assert.Empty(Click(form, "cmb_SearchPattern_SelectionChangeCommitted"));
                Assert.Empty(Click(form, "btn_Search_Click"));

                // The saved offsets -3 and 0 are resolved against today when the pattern is
                // applied, not stored as fixed dates.
                Assert.Equal(DateTime.Today.AddDays(-3), C<CustomDateTimePicker>(form, "dtp_StartDocumentDate").Value.Value.Date);
                Assert.Equal(DateTime.Today, C<CustomDateTimePicker>(form, "dtp_EndDocumentDate").Value.Value.Date);
                Assert.Equal("株式会社B商事", C<CustomComboBox>(form, "cmb_CustomersData").Text);
                Assert.Equal(invoice.ToString(), C<TextBox>(form, "tbx_InvoiceNumber").Text);
                Assert.True(C<RadioButton>(form, "rdb_Pre").Checked);
                Assert.Equal(new[] { recent }, C<DataGridView>(form, "grid_A").Rows.Cast<DataGridViewRow>().Select(r => (int)r.Cells["clm_A_SlipNum"].Value));
            }
        }

        [Fact]
        public void EditOpensTheChosenSlipAndSearchesAgainAfterSaving()
        {
            // The slip is opened through the edit button, its billing date changed in the entry
            // form, and the list is expected to show the new date without a manual search.
            int slip = Slip(5301, new DateTime(2026, 10, 1), new DateTime(2026, 10, 31), new object[] { "筐体", 1, 1000 });
            using (var form = Open())
            {
                // 登録状態 全て: the slip is saved back as お客様用登録 (no 指示書番号 needed)
                C<RadioButton>(form, "rbt_RegistrationStatus_Real").Checked = false;
                Search(form);
                var grid = C<DataGridView>(form, "grid_A");
                // Edit acts on the grid's current cell, not on the check boxes, so the current
                // cell is placed on this slip's row.
                grid.CurrentCell = Row(form, slip).Cells["clm_A_SlipNum"];
                string opened = null;

                // the entry form's own questions are answered while its 登録 runs (the outer timer waits for this look)
                Click(form, "btn_Edit_Click", look: input =>
                {
                    // Records which slip the entry form loaded before anything is changed, so the
                    // test can check the right slip was opened.
                    opened = C<TextBox>(input, "tbx_SlipNum").Text;
                    C<RadioButton>(input, "rbt_Dummy").Checked = true;
                    C<CustomDateTimePicker>(input, "dtp_BillingDate").Value = new DateTime(2026, 11, 15);
                    // Registration asks its own questions: the delivery-note output question gets
                    // No so no note is written, and every other question gets Yes.
                    TestSupport.Answering(() => TestSupport.Call(input, "btn_Registration_Click", input, EventArgs.Empty),
                        box => box.DialogResult = TestSupport.Get<string>(box, "msgbox_text") == "納品書を出力しますか？" ? DialogResult.No : DialogResult.Yes);
                });

                Assert.Equal(slip.ToString(), opened);
                // The new billing date can only show in the row if the list searched again after
                // the entry form closed.
                Assert.Equal(new DateTime(2026, 11, 15), Row(form, slip).Cells["clm_A_BillingDate"].Value);
            }
        }

        [Fact]
        public void DeleteRemovesTheTickedSlipWithItsDetailsAndInvoiceRows()
        {
            // gone has two detail lines and an invoice row; kept has one line, so the deletion
            // must remove all three kinds of rows for gone and leave kept untouched.
            int gone = Slip(5301, new DateTime(2026, 9, 1), new DateTime(2026, 9, 30), new object[] { "筐体", 1, 1000 }, new object[] { "蓋", 1, 500 });
            int kept = Slip(5301, new DateTime(2026, 9, 2), new DateTime(2026, 9, 30), new object[] { "筐体", 1, 1000 });
            TestSupport.Sql("INSERT INTO 請求書管理テーブル VALUES (nextval('請求書管理テーブル_請求書番号_seq'), " + gone + ", now(), '1')");
            using (var form = Open())
            {
                Search(form);
                Tick(form, gone);

                // The confirmation question is answered Yes by Click and must appear among the
                // shown texts.
                List<string> shown = Click(form, "btn_Delete_Click");

                Assert.Contains("選択したデータを削除しますか？", shown);
                Assert.Equal(0, TestSupport.Sql("SELECT * FROM 売上管理テーブル WHERE 伝票番号 = " + gone).Rows.Count);
                Assert.Equal(0, TestSupport.Sql("SELECT * FROM 売上明細テーブル WHERE 伝票番号 = " + gone).Rows.Count);
                Assert.Equal(0, Invoices(gone).Rows.Count);
                Assert.Equal(1, TestSupport.Sql("SELECT * FROM 売上明細テーブル WHERE 伝票番号 = " + kept).Rows.Count);
                // The grid is refreshed after deleting, leaving only kept.
                Assert.Equal(new[] { kept }, C<DataGridView>(form, "grid_A").Rows.Cast<DataGridViewRow>().Select(r => (int)r.Cells["clm_A_SlipNum"].Value));
            }
        }

        [Fact]
        public void InvoiceGetsANewNumberAndIsWrittenToTheBillShare()
        {
            // Both slips go to billing party 5301 with the same billing date, which lets them
            // share one invoice: 2000 + 1500 = 3500, and 3,850 with the 1.1 factor.
            int a = Slip(5301, new DateTime(2026, 8, 3), new DateTime(2026, 8, 31), new object[] { "筐体", 2, 1000 });
            int b = Slip(5301, new DateTime(2026, 8, 4), new DateTime(2026, 8, 31), new object[] { "蓋", 3, 500 });
            using (var form = Open())
            {
                Search(form);
                Tick(form, a, b);

                // No message is expected on a first issue; both slips then get rows carrying one
                // shared invoice number.
                Assert.Empty(Click(form, "btn_InvoicePrint_Click"));

                DataTable rows = Invoices(a, b);
                Assert.Equal(2, rows.Rows.Count);
                int number = (int)rows.Rows[0]["請求書番号"];
                Assert.Equal(number, (int)rows.Rows[1]["請求書番号"]);
                string path = Invoice(number);
                // The file name joins the invoice number, the billing party name, the billing date
                // as yyyyMMdd and a mark; the last part matches the 送付◯ the slips are saved with.
                Assert.Equal(number + "_株式会社B商事_20260831_◯.xls", Path.GetFileName(path));
                Assert.Equal(number.ToString(), Cell(path, 1, 13, 45));
                Assert.Equal("株式会社B商事 御中", Cell(path, 1, 4, 6));
                Assert.Equal("筐体", Cell(path, 1, 18, 17));
                Assert.Equal("蓋", Cell(path, 1, 19, 17));
                // The amount uses a full-width comma and is checked with EndsWith because the cell
                // carries text before the number.
                Assert.EndsWith("3，850", Cell(path, 1, 39, 66));
                // The grid row shows the new invoice number at once, without another search.
                Assert.Equal(number.ToString(), Row(form, a).Cells["clm_A_ClaimNo"].Value);
            }
        }

        [Fact]
        public void InvoiceClaimAmountIsTheGrandTotalLessTheDiscount()
        {
            int slip = Slip(5301, new DateTime(2026, 4, 6), new DateTime(2026, 4, 30), new object[] { "筐体", 1, 1000 });
            // 合計から値引 is set after saving because Slip writes no discount: 1000 × 1.1 = 1100 less
            // 100 leaves 1000, expected in both amount cells.
            TestSupport.Sql("UPDATE 売上管理テーブル SET 合計から値引 = 100 WHERE 伝票番号 = " + slip);
            using (var form = Open())
            {
                Search(form);
                Tick(form, slip);

                Assert.Empty(Click(form, "btn_InvoicePrint_Click"));

                string path = Invoice((int)Invoices(slip).Rows[0]["請求書番号"]);
                Assert.EndsWith("1，000", Cell(path, 1, 39, 66));
                Assert.EndsWith("1，000", Cell(path, 1, 13, 21));
            }
        }

        [Fact]
        public void ReissueVoidsTheOldInvoiceAndMovesItsFileAside()
        {
            int slip = Slip(5301, new DateTime(2026, 7, 3), new DateTime(2026, 7, 31), new object[] { "筐体", 1, 1000 });
            using (var form = Open())
            {
                Search(form);
                Tick(form, slip);
                // The first issue creates invoice first; ticking again and issuing once more makes
                // a reissue of the same slip.
                Click(form, "btn_InvoicePrint_Click");
                int first = (int)Invoices(slip).Rows[0]["請求書番号"];
                string firstFile = Invoice(first);
                Tick(form, slip);

                List<string> shown = Click(form, "btn_InvoicePrint_Click");

                // The warning about an invoice already issued is answered Yes, which lets the
                // reissue go ahead.
                Assert.Contains(shown, t => t.StartsWith("選択された項目の中に既に出力済みの請求書が有りますが"));
                DataTable rows = Invoices(slip);
                // The old invoice row stays with 有効フラグ "0" and the new one gets "1"; the ORDER BY
                // in Invoices puts the old one first.
                Assert.Equal(new[] { "0", "1" }, rows.Rows.Cast<DataRow>().Select(r => r["有効フラグ"].ToString()));
                Assert.True(File.Exists(Invoice((int)rows.Rows[1]["請求書番号"])));
                Assert.False(File.Exists(firstFile));
                // The old file is not deleted but renamed in its folder with a "削除_" prefix.
                Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(firstFile), "削除_" + Path.GetFileName(firstFile))));
            }
        }

        [Fact]
        public void InvoiceRefusesSlipsWithDifferentBillingDates()
        {
            // Billing dates differ between the two slips, so one invoice cannot cover both.
            int a = Slip(5301, new DateTime(2026, 6, 3), new DateTime(2026, 6, 20), new object[] { "筐体", 1, 1000 });
            int b = Slip(5301, new DateTime(2026, 6, 4), new DateTime(2026, 6, 30), new object[] { "蓋", 1, 500 });
            using (var form = Open())
            {
                Search(form);
                Tick(form, a, b);

                // The refusal is a shown message and nothing is written: no invoice rows exist for
                // either slip afterwards.
                Assert.Contains("請求日が異なります", Click(form, "btn_InvoicePrint_Click"));
                Assert.Equal(0, Invoices(a, b).Rows.Count);
            }
        }

        [Fact]
        public void InvoiceLinesBeyondTheFirstPageGoOnACopiedContinuationSheet()
        {
            // 22 lines of 1 × 100 make 2200, and 2420 with the 1.1 factor, enough to overflow the
            // first sheet.
            object[][] lines = Enumerable.Range(1, 22).Select(i => new object[] { "部品" + i, 1, 100 }).ToArray();
            int slip = Slip(5301, new DateTime(2026, 5, 7), new DateTime(2026, 5, 31), lines);
            using (var form = Open())
            {
                Search(form);
                Tick(form, slip);

                Click(form, "btn_InvoicePrint_Click");

                string path = Invoice((int)Invoices(slip).Rows[0]["請求書番号"]);
                var book = new ExcelObject(false, false, path);
                try
                {
                    Assert.Equal(2, book.getSheetCount());
                    Assert.Equal("1", book.GetActivateBookName());
                    // Rows 18 to 39 of column 17 are read as 22 names; the last, row 39, must be
                    // empty, so the first sheet holds 21 lines.
                    var names = Enumerable.Range(18, 22).Select(r => book.getCellData(r, 17)).ToList();
                    Assert.Equal("", names[21]);
                    book.ActivateSheet(2);
                    Assert.Equal("2", book.GetActivateBookName());
                    // The 22nd name sits in row 2 of the copied sheet, with row 3 empty; it takes
                    // the empty slot so all 22 names can be compared with the input as one sorted
                    // set.
                    names[21] = book.getCellData(2, 17);
                    Assert.Equal("", book.getCellData(3, 17));
                    Assert.Equal(lines.Select(l => (string)l[0]).OrderBy(n => n), names.OrderBy(n => n));
                    // The copied sheet holds the total, 2420, at row 29 instead of the first
                    // page's row 39.
                    Assert.EndsWith("2，420", book.getCellData(29, 66));
                }
                finally
                {
                    book.Release();
                }
            }
        }

        [Fact]
        public void ListPrintWritesOneRowPerBillingPartyDateAndCustomerToTheChosenFile()
        {
            // Billing party 5301 sums to 2000 + 1500 = 3500 and 5302 to 200, both without tax.
            Slip(5301, new DateTime(2026, 4, 6), new DateTime(2026, 4, 30), new object[] { "筐体", 2, 1000 });
            Slip(5301, new DateTime(2026, 4, 7), new DateTime(2026, 4, 30), new object[] { "蓋", 3, 500 });
            Slip(5302, new DateTime(2026, 4, 8), new DateTime(2026, 4, 30), new object[] { "ネジ", 10, 20 });
            string path = Path.Combine(dir, "一覧.xls");
            using (var form = Open())
            {
                Search(form);

                Click(form, "btn_ListPrint_Click", path);

                // Rows 10 to 12 are read as "name|amount" and sorted ordinally, so the check does
                // not depend on the order the form writes them; one of the three rows is blank in
                // both columns.
                var rows = Enumerable.Range(10, 3).Select(r => Cell(path, 1, r, 3) + "|" + Cell(path, 1, r, 5)).OrderBy(t => t, StringComparer.Ordinal).ToArray();
                // Amounts are formatted as whole-number currency in the library's English culture.
                Assert.Equal(new[] { "|", "有限会社B工房|" + 200.ToString("C0", CommonProcessLib.CommonConstantClass.EnCultureInfo),
                    "株式会社B商事|" + 3500.ToString("C0", CommonProcessLib.CommonConstantClass.EnCultureInfo) }, rows);
            }
        }

        [Fact]
        public void YayoiExportWritesAShiftJisJournalLinePerBillingParty()
        {
            Slip(5301, new DateTime(2026, 12, 3), new DateTime(2026, 12, 31), new object[] { "筐体", 2, 1000 });
            Slip(5301, new DateTime(2026, 12, 4), new DateTime(2026, 12, 31), new object[] { "蓋", 3, 500 });
            Slip(5302, new DateTime(2026, 12, 5), new DateTime(2026, 12, 31), new object[] { "ネジ", 10, 20 });
            string path = Path.Combine(dir, "yayoi.txt");
            using (var form = Open())
            {
                Search(form);
                // The end date is moved after the search but before export, so the export takes
                // its range from the form's filters.
                C<CustomDateTimePicker>(form, "dtp_EndDocumentDate").Value = new DateTime(2026, 12, 10);

                List<string> shown = Click(form, "btn_YayoiExport_Click", path, look: slipDialog =>
                {
                    // The slip-number dialog gets 100 as its first number; its own registration
                    // handler is called to accept it.
                    C<TextBox>(slipDialog, "tbx_StartSlipCode").Text = "100";
                    TestSupport.Call(slipDialog, "btn_Registration_Click", slipDialog, EventArgs.Empty);
                });

                Assert.Contains("弥生会計エクスポートファイルの作成に成功しました", shown);
                // one line per billing party, numbered on from the start number in the order of the search result
                string[][] lines = File.ReadAllLines(path, Encoding.GetEncoding("shift_jis")).Select(l => l.Split(',')).ToArray();
                // Numbers 100 and 101 show one line per billing party, not per slip.
                Assert.Equal(new[] { "100", "101" }, lines.Select(l => l[1]).OrderBy(n => n));
                // Column 1 is replaced with "N" and the lines sorted, so the compare ignores which
                // party got which number; amounts are 3500 × 1.1 = 3850 and 200 × 1.1 = 220.
                Assert.Equal(new[]
                {
                    "\"2000\",N,\"\",\"R.08/12/31\",\"売掛金\",\"㈱B商事\",\"\",\"対象外\",3850,0,\"売上高\",\"\",\"\",\"課税売上込\",3850,0,\"12月\",\"\",\"\",0,\"\",\"\",\"0\",\"0\",\"no\",",
                    "\"2000\",N,\"\",\"R.08/12/31\",\"売掛金\",\"㈲B工房\",\"\",\"対象外\",220,0,\"売上高\",\"\",\"\",\"課税売上込\",220,0,\"12月\",\"\",\"\",0,\"\",\"\",\"0\",\"0\",\"no\","
                }, lines.Select(l => { l[1] = "N"; return string.Join(",", l); }).OrderBy(l => l, StringComparer.Ordinal));
            }
        }

        [Fact]
        public void YayoiExportNeedsOneCurrency()
        {
            using (var form = Open())
            {
                // With currency "全て" the export must stop before anything else happens.
                C<RadioButton>(form, "rbn_CurrencyAll").Checked = true;

                List<string> shown = Click(form, "btn_YayoiExport_Click");

                Assert.Contains("通貨が「全て」では処理を行えません。" + Environment.NewLine + "「円」か「ドル」のどちらかを指定してください。", shown);
                // The start-number prompt must not appear, so the currency check comes before the
                // slip-number dialog.
                Assert.DoesNotContain("開始伝票番号を入力してください", shown);
            }
        }
    }
}
