/*
 * Drives the report menu's payment import and the receivables and payment comparison outputs
 * through their private click handlers, then checks the database or the written workbook
 * afterwards. The constructor clears the rows these tests own and seeds a March payment of 999 and
 * an April payment of 777 for party 9701; together these show whether an import replaced exactly
 * one month. PaymentBook writes an input .xls into a temp folder kept for each test instance, and
 * Click answers the file dialog with that path. Payments and Cells then read back the table or the
 * book the code wrote.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CommonClassLib;
using CommonControlsLib.Controls;
using CommonProcessLib.ExcelOutput;
using Npgsql;
using NPOI.HSSF.UserModel;
using PaymentDiff;
using SellTakesResidual;
using Xunit;

namespace SalesList.Tests
{
    /// <summary>帳票メニュー: 入金情報インポート, 売掛残出力, 入金金額突合せ through the forms' own handlers. Billing parties 9701-9703 and the months 2032/03-06 belong to these tests.</summary>
    public class ReportJobTests : IDisposable
    {
        /// <summary>
        /// Each test instance gets a fresh folder, so books written by different tests never share
        /// a path; Dispose removes it.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "ReportJobTests-" + Guid.NewGuid().ToString("N"));

        public ReportJobTests()
        {
            TestSupport.InitGlobals();
            Directory.CreateDirectory(dir);
            // Rows are deleted by their fixed slip numbers and billing parties before seeding, so
            // a run that stopped half way does not break the next one; ON CONFLICT DO NOTHING
            // keeps the billing parties if they already exist.
            TestSupport.Sql("DELETE FROM 入金情報テーブル WHERE 請求先no IN (9701, 9702, 9703) OR 入金日 BETWEEN '2032-03-01' AND '2032-03-31';" +
                " DELETE FROM 売上明細テーブル WHERE 伝票番号 IN (970201, 970202, 970301); DELETE FROM 売上管理テーブル WHERE 伝票番号 IN (970201, 970202, 970301);" +
                " INSERT INTO 請求先マスター (請求先no, 請求先名) VALUES (9701, 'C入金先'), (9702, 'C売掛先'), (9703, 'C突合せ先') ON CONFLICT DO NOTHING;" +
                // the month's old payment and one of the next month
                " INSERT INTO 入金情報テーブル (請求先no, 入金日, 入金金額, 登録者, 備考) VALUES (9701, '2032-03-05', 999, 2, '旧'), (9701, '2032-04-01', 777, 2, '翌月');");
        }

        public void Dispose()
        {
            // The delete is recursive because the written books are still in the folder.
            Directory.Delete(dir, true);
        }

        /// <summary>Runs a handler as staff 1: file dialogs get the path, questions Yes, other windows are closed; returns the texts shown.</summary>
        static List<string> Click(Form form, string handler, string path)
        {
            List<string> shown = null;
            // Staff id 1 goes on the command line, and the imported rows are expected with 登録者 1.
            TestSupport.WithCommandLine(new[] { "PayMaster.exe", "1" }, () =>
                shown = TestSupport.Answering(() => TestSupport.Call(form, handler, form, EventArgs.Empty),
                    f => { if (f.GetType().Name == "DialogForm") TestSupport.ChooseFile(f, path); else f.DialogResult = DialogResult.Yes; }));
            return shown;
        }

        /// <summary>A payment sheet (§5-F): H3 the month, rows from 3 with B 入金日, C 請求先no, D 請求先名, E 入金金額, F 備考.</summary>
        string PaymentBook(string month, params object[][] rows)
        {
            var book = new HSSFWorkbook();
            var sheet = book.CreateSheet("入金");
            // NPOI counts rows and cells from zero, so row 2 is sheet row 3 and cell 7 is column
            // H; the month therefore lands in H3, and a null month leaves H3 empty for the
            // missing-month case.
            sheet.CreateRow(2);
            if (month != null) sheet.GetRow(2).CreateCell(7).SetCellValue(month);
            for (int i = 0; i < rows.Length; i++)
            {
                // The first data row shares sheet row 3 with H3, which is already created, so
                // GetRow is tried before CreateRow.
                var row = sheet.GetRow(2 + i) ?? sheet.CreateRow(2 + i);
                for (int j = 0; j < rows[i].Length; j++)
                {
                    // Value j goes to column 1+j, that is B to F. Strings become text cells and
                    // numbers become doubles, while a null writes no cell at all, so the import
                    // sees a blank field.
                    if (rows[i][j] is string) row.CreateCell(1 + j).SetCellValue((string)rows[i][j]);
                    else if (rows[i][j] != null) row.CreateCell(1 + j).SetCellValue(Convert.ToDouble(rows[i][j]));
                }
            }
            // Every book of one test has the same name inside that test's folder.
            string path = Path.Combine(dir, "入金.xls");
            using (var file = File.Create(path)) book.Write(file);
            return path;
        }

        static string[] Payments()
        {
            // The query covers March and April, so both the replaced month and the untouched next
            // month show up; each row reads like 9701 2032-03-10 30000 1 振込.
            return TestSupport.Sql("SELECT 請求先no, 入金日, 入金金額, 登録者, 備考 FROM 入金情報テーブル WHERE 入金日 BETWEEN '2032-03-01' AND '2032-04-30' ORDER BY 入金日")
                .Rows.Cast<DataRow>().Select(r => string.Format("{0} {1:yyyy-MM-dd} {2} {3} {4}", r[0], r[1], r[2], r[3], r[4])).ToArray();
        }

        static object[,] Cells(string path, int rows, int columns)
        {
            // ExcelObject counts rows and columns from 1, so the array is one larger in each
            // direction and index 0 stays unused.
            var xls = new ExcelObject(false, false, path);
            var cells = new object[rows + 1, columns + 1];
            for (int r = 1; r <= rows; r++)
                for (int c = 1; c <= columns; c++)
                    cells[r, c] = xls.getCellDataForValue(r, c);
            // The book is released once every cell is copied into the array, and only the array is
            // returned.
            xls.Release();
            return cells;
        }

        [Fact]
        public void PaymentImportReplacesTheMonthsPayments()
        {
            string book = PaymentBook("2032/03",
                new object[] { "2032/03/10", "9701", "C入金先", 30000, "振込" },
                new object[] { "2032/03/25", "9701", "C入金先", 12000, "手形" });

            using (var menu = new ReportMenu())
            {
                var shown = Click(menu, "btn_PaymentImport_Click", book);

                // The delete confirmation names the whole month derived from H3, from 2032/03/01
                // to 2032/03/31.
                Assert.Contains(shown, t => t.StartsWith("2032/03/01～2032/03/31のデータの削除を行い"));
                Assert.Contains("入金情報インポートに成功しました", shown);
            }
            // The March 999 row is gone, both imported rows carry 登録者 1, and the April 777 row is
            // untouched.
            Assert.Equal(new[] { "9701 2032-03-10 30000 1 振込", "9701 2032-03-25 12000 1 手形", "9701 2032-04-01 777 2 翌月" }, Payments());
        }

        [Fact]
        public void SellTakesResidualWritesInvoicedPaidAndOpenAmountsUpToTheDate()
        {
            // Slip 970201, dated 5/10, comes to 2 × 27,500 = 55,000 and slip 970202, dated 6/10,
            // to 11,000. Of the payments, 42,000 on 5/25 falls on or before the as-of date 5/31,
            // while 11,000 on 6/25 falls after it.
            TestSupport.Sql("INSERT INTO 売上管理テーブル (伝票番号, \"顧客ID\", 伝票日付, 請求日, 入金予定日, 請求先no, 通貨フラグ, 登録状態, 送付状態) VALUES" +
                " (970201, 1, '2032-05-10', '2032-05-20', '2032-06-30', 9702, 0, 1, 1), (970202, 1, '2032-06-10', '2032-06-20', '2032-07-31', 9702, 0, 1, 1);" +
                " INSERT INTO 売上明細テーブル (伝票番号, 詳細番号, 品名, 数量, 単価, 税込み単価) VALUES (970201, 1, '部品', 2, 25000, 27500), (970202, 1, '部品', 1, 10000, 11000);" +
                " INSERT INTO 入金情報テーブル (請求先no, 入金日, 入金金額, 登録者, 備考) VALUES (9702, '2032-05-25', 42000, 1, '振込'), (9702, '2032-06-25', 11000, 1, '振込');");
            string path = Path.Combine(dir, "売掛残.xls");

            using (var form = new SellTakesResidualForm())
            {
                Assert.Empty(TestSupport.Answering(() => TestSupport.Call(form, "SellTakesResidualForm_Load", form, EventArgs.Empty)));
                // The test selects billing party 9702 and the as-of date at which the output
                // stops.
                TestSupport.Get<CustomComboBox>(form, "cmb_CustomersData").ItemSelect("9702");
                TestSupport.Get<CustomDateTimePicker>(form, "dtp_Calendar").Value = new DateTime(2032, 5, 31);

                // The answer to the file dialog makes the code write the book to path; the
                // messages shown are not checked in this test.
                Click(form, "btn_Output_Click", path);
            }
            var cells = Cells(path, 10, 6);
            // The as-of date is written at row 7, column F.
            Assert.Equal(new DateTime(2032, 5, 31), cells[7, 6]);
            // Row 10, columns B to F, holds the party, its name, 42,000 paid, 55,000 invoiced up
            // to 5/31 and 55,000 − 42,000 = 13,000 still open; the June slip and the June payment
            // are left out.
            Assert.Equal(new object[] { 9702.0, "C売掛先", 42000.0, 55000.0, 13000.0 }, Enumerable.Range(2, 5).Select(c => cells[10, c]));
        }

        [Fact]
        public void PaymentDiffWritesPlansBesidePaymentsPerBillingParty()
        {
            // The seed gives one plan of 3 × 11,000 = 33,000, billed on 6/10 and due on 6/30, and
            // two June payments of 20,000 and 13,000.
            TestSupport.Sql("INSERT INTO 売上管理テーブル (伝票番号, \"顧客ID\", 伝票日付, 請求日, 入金予定日, 請求先no, 通貨フラグ, 登録状態, 送付状態) VALUES" +
                " (970301, 1, '2032-06-01', '2032-06-10', '2032-06-30', 9703, 0, 1, 1);" +
                " INSERT INTO 売上明細テーブル (伝票番号, 詳細番号, 品名, 数量, 単価, 税込み単価) VALUES (970301, 1, '部品', 3, 10000, 11000);" +
                " INSERT INTO 入金情報テーブル (請求先no, 入金日, 入金金額, 登録者, 備考) VALUES (9703, '2032-06-15', 20000, 1, '振込'), (9703, '2032-06-28', 13000, 1, '手形');");
            string path = Path.Combine(dir, "突合せ.xls");

            using (var form = new PaymentDiffForm())
            {
                Assert.Empty(TestSupport.Answering(() => TestSupport.Call(form, "PaymentDiffForm_Load", form, EventArgs.Empty)));
                TestSupport.Get<CustomComboBox>(form, "cmb_CustomersData").ItemSelect("9703");
                TestSupport.Get<CustomDateTimePicker>(form, "dtp_Start").Value = new DateTime(2032, 6, 1);
                TestSupport.Get<CustomDateTimePicker>(form, "dtp_End").Value = new DateTime(2032, 6, 30);

                Click(form, "btn_Output_Click", path);
            }
            var cells = Cells(path, 11, 10);
            // Cells C3 and C4 hold the period, and C5 holds the chosen party's name.
            Assert.Equal(new object[] { new DateTime(2032, 6, 1), new DateTime(2032, 6, 30), "C突合せ先" }, new[] { cells[3, 3], cells[4, 3], cells[5, 3] });
            // Row 9 sets the plan (party, names, 33,000, billing date and due date) beside the
            // first payment.
            Assert.Equal(new object[] { 9703.0, "C突合せ先", "株式会社サンプル工業", 33000.0, new DateTime(2032, 6, 10), new DateTime(2032, 6, 30), new DateTime(2032, 6, 15), 20000.0, "振込" },
                Enumerable.Range(2, 9).Select(c => cells[9, c]));
            // The second payment gets its own row 10 with the plan columns left empty, and row 11
            // stays empty because the party has nothing more.
            Assert.Equal(new object[] { null, null, null, null, null, null, new DateTime(2032, 6, 28), 13000.0, "手形" },
                Enumerable.Range(2, 9).Select(c => cells[10, c]));
            Assert.Null(cells[11, 2]);
        }

        [Theory]
        [InlineData(null, 1, "『インポート対象年月』が入力されていません")]
        [InlineData("2032/13", 1, "インポート対象年月に不正な値が入力されています。\n\r 入力年月『2032/13』")]
        [InlineData("2032/03", 1, "請求先noが不足しています")]
        [InlineData("2032/03", 3, "入金金額が不足しています")]
        [InlineData("2032/03", 4, "備考が不足しています")]
        public void PaymentImportStopsAtAMissingFieldAndDeletesNothing(string month, int blank, string message)
        {
            // A field of the second row is blanked only when the month is valid: index 1 is 請求先no
            // (column C), 3 is 入金金額 (E) and 4 is 備考 (F). In the null and 2032/13 cases both rows
            // stay whole, so the month check alone stops the import.
            var second = new object[] { "2032/03/25", "9701", "C入金先", 12000, "手形" };
            if (month == "2032/03") second[blank] = null;
            string book = PaymentBook(month, new object[] { "2032/03/10", "9701", "C入金先", 30000, "振込" }, second);

            using (var menu = new ReportMenu())
            {
                var shown = Click(menu, "btn_PaymentImport_Click", book);

                Assert.Contains(message, shown);
                // Because no confirmation question appeared, the check stopped the import before
                // the delete was ever offered.
                Assert.DoesNotContain(shown, t => t.Contains("よろしいでしょうか"));
            }
            // Both seeded rows remain, so nothing was deleted or inserted.
            Assert.Equal(new[] { "9701 2032-03-05 999 2 旧", "9701 2032-04-01 777 2 翌月" }, Payments());
        }

        [Fact]
        public void PaymentImportOfOnePartyTwiceOnADayRollsBackTheDelete()
        {
            // The book holds two rows for party 9701 on the same day, 2032/03/10.
            string book = PaymentBook("2032/03",
                new object[] { "2032/03/10", "9701", "C入金先", 30000, "振込" },
                new object[] { "2032/03/10", "9701", "C入金先", 12000, "手形" });

            using (var menu = new ReportMenu())
            {
                Assert.Contains("同じ入金日に、同一の請求先は登録できません", Click(menu, "btn_PaymentImport_Click", book));
            }
            // The seeded March row is still there, so the delete made before the duplicate failed
            // did not last.
            Assert.Equal(new[] { "9701 2032-03-05 999 2 旧", "9701 2032-04-01 777 2 翌月" }, Payments());
        }
    }
}
