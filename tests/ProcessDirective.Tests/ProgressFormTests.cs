/*
 * Inserts 業務マスター rows through TestEnv and checks ProgressForm's grid after its load handler. It
 * checks three things: the rank letter in column 0 for each due date and delivery method, the end
 * dates typed into columns 7 and 8 and saved by the register handler, and the refusal of an
 * impossible date by the cell-validating handler. Rows are found by the instruction number in
 * column 1. Each test therefore works only on numbers it made with TestEnv.NewNo, whatever other
 * rows the grid lists.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using CommonProcessLib;
using CommonProcessLib.Process;
using Xunit;

namespace ProcessDirective.Tests
{
    /// <summary>
    /// 進行中一覧 (ProgressForm): the rank from business days left, the end dates edited and saved, the 集計日 of a finished group.
    /// </summary>
    public class ProgressFormTests
    {
        /// <summary>
        /// Column indexes of the two end-date cells in dgvProgress; the save test writes both, and
        /// the validation test targets the first.
        /// </summary>
        private const int 作業終了日 = 7;
        private const int 納入終了日 = 8;

        /// <summary>
        /// xUnit builds a new instance for each test, so TestEnv.Start runs before every test.
        /// </summary>
        public ProgressFormTests()
        {
            TestEnv.Start();
        }

        private static DataGridView Load(ProgressForm form)
        {
            using (var dialogs = new Dialogs())
            {
                // Loading runs inside its own Dialogs scope and must show no message, so a test's
                // later Dialogs only sees what its own step shows.
                TestEnv.Handler(form, "ProgressForm_Load");
                Assert.Empty(dialogs.Messages);
            }
            return TestEnv.Get<DataGridView>(form, "dgvProgress");
        }

        private static DataGridViewRow Row(DataGridView grid, string no)
        {
            // Single fails the test when the number is missing from the grid or appears on two
            // rows.
            return grid.Rows.Cast<DataGridViewRow>().Single(row => (string)row.Cells[1].Value == no);
        }

        [Fact]
        public void The_rank_follows_the_business_days_left_one_day_earlier_for_shipping()
        {
            DateTime today = DateTime.Today;
            var calendar = Calendar.GetBeforAfterDaysHolidayExcept(today, 1);
            // oneDayLeft is the first of the next ten days that GetBusinessdayLeave counts as one
            // business day away, so the case holds whatever weekends or holidays fall near today.
            DateTime oneDayLeft = Enumerable.Range(1, 10).Select(d => today.AddDays(d)).First(d => CommonConstantClass.GetBusinessdayLeave(calendar, d) == 1);
            // Each tuple is number, due date, delivery method and expected rank. Shipping by
            // courier ranks one step more urgent than bringing it: due today gives B by hand but A
            // by courier, and one business day left gives C by hand but B by courier. Overdue
            // gives A, while two months out and no date both give E.
            var expected = new[]
            {
                Tuple.Create(TestEnv.NewNo(), (DateTime?)today.AddDays(-10), "持参", "A"),
                Tuple.Create(TestEnv.NewNo(), (DateTime?)today, "持参", "B"),
                Tuple.Create(TestEnv.NewNo(), (DateTime?)oneDayLeft, "持参", "C"),
                Tuple.Create(TestEnv.NewNo(), (DateTime?)today, "宅配便で発送", "A"),
                Tuple.Create(TestEnv.NewNo(), (DateTime?)oneDayLeft, "宅配便で発送", "B"),
                Tuple.Create(TestEnv.NewNo(), (DateTime?)today.AddMonths(2), "持参", "E"),
                Tuple.Create(TestEnv.NewNo(), (DateTime?)null, "持参", "E"),
            };
            foreach (var row in expected)
            {
                TestEnv.InsertWork(row.Item1, row.Item2, row.Item3);
            }

            using (var form = new ProgressForm())
            {
                DataGridView grid = Load(form);

                foreach (var row in expected)
                {
                    Assert.Equal(row.Item4, Row(grid, row.Item1).Cells[0].Value);
                }
                // the most urgent first
                Assert.Equal("A", grid.Rows[0].Cells[0].Value);
            }
        }

        [Fact]
        public void Save_writes_the_end_dates_and_sets_the_summary_day_of_a_finished_group_only()
        {
            // Two groups, each a summary row (prefix S) plus one child, with both rows pointing at
            // the summary number through summaryNo.
            string done = TestEnv.NewNo("S"), doneChild = TestEnv.NewNo(), open = TestEnv.NewNo("S"), openChild = TestEnv.NewNo();
            TestEnv.InsertWork(done, DateTime.Today, summaryNo: done);
            TestEnv.InsertWork(doneChild, DateTime.Today, summaryNo: done);
            TestEnv.InsertWork(open, DateTime.Today, summaryNo: open);
            TestEnv.InsertWork(openChild, DateTime.Today, summaryNo: open);
            string day = DateTime.Today.ToString("yyyy/MM/dd");

            using (var form = new ProgressForm())
            {
                DataGridView grid = Load(form);
                // openChild gets no end dates, which leaves the open group with one unfinished
                // member.
                foreach (string no in new[] { done, doneChild, open })
                {
                    Row(grid, no).Cells[作業終了日].Value = day;
                    Row(grid, no).Cells[納入終了日].Value = day;
                }

                using (var dialogs = new Dialogs())
                {
                    TestEnv.Handler(form, "btnRegist_Click");
                    Assert.Equal(new[] { "データ登録が完了しました" }, dialogs.Messages);
                }
            }

            Assert.Equal(DateTime.Today, TestEnv.Scalar("SELECT 作業終了日 FROM 業務マスター WHERE 指示書no = @p0", doneChild));
            Assert.Equal(DateTime.Today, TestEnv.Scalar("SELECT 納入終了日 FROM 業務マスター WHERE 指示書no = @p0", open));
            // Both rows of the done group carry today's 集計日, while the open group's two rows keep
            // it null because one member still lacks end dates.
            Assert.Equal(2L, TestEnv.Scalar("SELECT COUNT(*) FROM 業務マスター WHERE 集計用指示書no = @p0 AND 集計日 = CURRENT_DATE", done));
            Assert.Equal(2L, TestEnv.Scalar("SELECT COUNT(*) FROM 業務マスター WHERE 集計用指示書no = @p0 AND 集計日 IS NULL", open));
        }

        [Fact]
        public void A_bad_end_date_is_refused_with_its_message()
        {
            using (var form = new ProgressForm())
            {
                DataGridView grid = Load(form);
                // Event args for row 0 of the 作業終了日 column holding an impossible month and day;
                // the handler must set Cancel, which keeps the grid in the cell.
                DataGridViewCellValidatingEventArgs e = TestEnv.Validating(作業終了日, 0, "2026/13/45");

                using (var dialogs = new Dialogs())
                {
                    TestEnv.Call(form, "dgvProgress_CellValidating", grid, e);
                    Assert.True(e.Cancel);
                    Assert.Contains("正常な日時ではありません", Assert.Single(dialogs.Messages));
                }
            }
        }
    }
}
