/*
 * Registers summary instructions through SummaryRegisterForm's handlers and checks the links
 * written to 業務マスター. A summary row points at itself through 集計用指示書no and 集計用業務id, and each child
 * listed in txtChildren gets the summary's number and id. An unknown child stops the save with a
 * message. The last test checks which summaries SummaryForm lists, comparing the default period
 * with one from two to one years back.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace ProcessDirective.Tests
{
    /// <summary>
    /// 受注数・原価集計用登録 (SummaryRegisterForm) and 集計日一覧 (SummaryForm) through their own handlers.
    /// </summary>
    public class SummaryFormTests
    {
        public SummaryFormTests()
        {
            TestEnv.Start();
        }

        /// <summary>A 7-character summary instruction number (集計日一覧 lists those).</summary>
        private static string NewSummaryNo()
        {
            return TestEnv.NewNo("S").Substring(0, 7);
        }

        /// <summary>
        /// The caller owns the returned form and disposes it; the load handler is run so the form
        /// starts as a user sees it after opening.
        /// </summary>
        private static SummaryRegisterForm OpenRegister()
        {
            var form = new SummaryRegisterForm();
            TestEnv.Handler(form, "SummaryRegisterForm_Load");
            return form;
        }

        [Fact]
        public void A_summary_instruction_is_registered_with_its_children_and_read_back()
        {
            string summaryNo = NewSummaryNo(), child1 = TestEnv.NewNo(), child2 = TestEnv.NewNo();
            TestEnv.InsertWork(child1, DateTime.Today);
            TestEnv.InsertWork(child2, DateTime.Today);

            using (var form = OpenRegister())
            {
                TestEnv.Get<TextBox>(form, "txtSummaryNo").Text = summaryNo;
                TestEnv.Get<TextBox>(form, "txtJobName").Text = "6月分集計";
                TestEnv.Get<TextBox>(form, "txtChildren").Lines = new[] { child1, child2 };
                // In row 0 of dgvCount, cell 0 is read back after a search, cell 4 lands in
                // 区分３（光造形） and cell 10 in 内製or外注, as the query below checks.
                DataGridViewRow counts = TestEnv.Get<DataGridView>(form, "dgvCount").Rows[0];
                counts.Cells[0].Value = "2";
                counts.Cells[4].Value = "5";
                counts.Cells[10].Value = "内";
                using (var dialogs = new Dialogs())
                {
                    TestEnv.Handler(form, "btnRegist_Click");
                    Assert.Equal(new[] { "データ登録が完了しました" }, dialogs.Messages);
                }
            }

            // The summary row links to itself: 集計用指示書no is its own number and 集計用業務id its own
            // 業務id.
            int id = (int)TestEnv.Scalar("SELECT 業務id FROM 業務マスター WHERE 指示書no = @p0 AND 集計用指示書no = @p0 AND 集計用業務id = 業務id AND \"区分３（光造形）\" = 5 AND 内製or外注 = '内'", summaryNo);
            // Both children now carry the summary number and the summary row's 業務id.
            Assert.Equal(2L, TestEnv.Scalar("SELECT COUNT(*) FROM 業務マスター WHERE 指示書no IN (@p0, @p1) AND 集計用指示書no = @p2 AND 集計用業務id = @p3", child1, child2, summaryNo, id));

            using (var form = OpenRegister())
            {
                TestEnv.Get<TextBox>(form, "txtSummaryNo").Text = summaryNo;
                TestEnv.Handler(form, "btnSearch_Click");

                // Children come back sorted by number, and cell 0 comes back as the int 2 rather
                // than the string typed.
                Assert.Equal(new[] { child1, child2 }.OrderBy(no => no), TestEnv.Get<TextBox>(form, "txtChildren").Lines);
                Assert.Equal(2, TestEnv.Get<DataGridView>(form, "dgvCount").Rows[0].Cells[0].Value);
                Assert.Equal("6月分集計", TestEnv.Get<TextBox>(form, "txtJobName").Text);
            }
        }

        [Fact]
        public void An_unknown_child_number_is_refused_with_its_message_and_nothing_is_saved()
        {
            string summaryNo = NewSummaryNo(), unknown = TestEnv.NewNo();
            using (var form = OpenRegister())
            {
                TestEnv.Get<TextBox>(form, "txtSummaryNo").Text = summaryNo;
                TestEnv.Get<TextBox>(form, "txtChildren").Lines = new[] { unknown };
                using (var dialogs = new Dialogs())
                {
                    TestEnv.Handler(form, "btnRegist_Click");
                    // The message names the unknown number, and the summary row itself is not
                    // written either.
                    Assert.Equal(new[] { string.Format("指示書No[{0}]は登録されていません。", unknown) }, dialogs.Messages);
                }
            }

            Assert.Equal(0L, TestEnv.Scalar("SELECT COUNT(*) FROM 業務マスター WHERE 指示書no = @p0", summaryNo));
        }

        [Fact]
        public void The_list_shows_a_summary_instruction_in_its_period_and_not_outside_it()
        {
            string summaryNo = NewSummaryNo();
            int id = TestEnv.InsertWork(summaryNo, DateTime.Today, summaryNo: summaryNo);
            // 集計日 is set to today directly so the summary falls in the current period.
            TestEnv.Scalar("UPDATE 業務マスター SET 集計日 = CURRENT_DATE WHERE 業務id = @p0", id);

            using (var dialogs = new Dialogs())
            using (var form = new SummaryForm())
            {
                DataGridView grid = TestEnv.Get<DataGridView>(form, "dgvSummary");
                Func<bool> listed = () => grid.Rows.Cast<DataGridViewRow>().Any(row => (string)row.Cells[0].Value == summaryNo);

                // the period of the latest 集計日マスター year holds today
                TestEnv.Handler(form, "SummaryForm_Load");
                Assert.True(listed());

                // A period from two years to one year back excludes today's 集計日, so the same
                // summary drops out of the list.
                TestEnv.Get<DateTimePicker>(form, "dtpStart").Value = DateTime.Today.AddYears(-2);
                TestEnv.Get<DateTimePicker>(form, "dtpEnd").Value = DateTime.Today.AddYears(-1);
                TestEnv.Handler(form, "btnSearch_Click");
                Assert.False(listed());
                Assert.Empty(dialogs.Messages);
            }
        }
    }
}
