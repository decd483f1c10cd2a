/*
 * Opens each form of the sales and accounting program without showing it, runs its Load handler
 * through TestSupport.Call, and checks what that handler put into the title, the combo boxes and
 * the grid columns against names in the seeded database. Load wraps the call in
 * TestSupport.Answering and asserts that the list it returns is empty, so any message box a
 * handler raises fails the test. Each test builds its own form inside a using block, so apart from
 * the globals set in the constructor no state passes from one test to the next.
 */
using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using CommonClassLib;
using CommonControlsLib.Controls;
using Xunit;

namespace SalesList.Tests
{
    /// <summary>Each form's own Load handler against the seeded database.</summary>
    public class FormLoadTests
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so the globals are set again before every
        /// test.
        /// </summary>
        public FormLoadTests()
        {
            TestSupport.InitGlobals();
        }

        static string[] Names(ComboBox combo)
        {
            // Items are cast to CustomComboBoxItemType, so a combo that holds any other type
            // throws here; only the display names are compared.
            return combo.Items.Cast<CustomComboBoxItemType>().Select(i => i.Name).ToArray();
        }

        static void Load(Form form, string handler)
        {
            // The form is passed as the sender to fit the handler's (object, EventArgs) signature,
            // and an empty list means the handler showed no message.
            Assert.Empty(TestSupport.Answering(() => TestSupport.Call(form, handler, form, EventArgs.Empty)));
        }

        [Fact]
        public void MenuTitleShowsTheVersion()
        {
            using (var form = new PayMaster.PayMaster())
            {
                Load(form, "PayMaster_Load");
                // The title is the fixed text followed by the version read into Globals.InitParam,
                // for example 会計管理 [Rev 1.0.0].
                Assert.Equal("会計管理 [Rev " + Globals.InitParam.VERSION + "]", form.Text);
            }
        }

        [Fact]
        public void SalesInputLoadFillsItsCombosFromTheMasters()
        {
            using (var form = new SalesInput.SalesInputForm())
            {
                Load(form, "SalesInputForm_Load");

                Assert.Contains("明細ごと", Names(TestSupport.Get<CustomComboBox>(form, "cmb_TaxCategory")));
                Assert.Contains("税抜", Names(TestSupport.Get<CustomComboBox>(form, "cmb_TaxationMethod")));
                Assert.Contains("山田 太郎", Names(TestSupport.Get<CustomComboBox>(form, "cmb_Sales")));
                var customers = TestSupport.Get<CustomComboBox>(form, "cmb_CustomerName");
                // The customer list starts with the blank entry, so index 0 is the blank name and
                // the real customers follow it.
                Assert.Equal(CommonProcessLib.CommonConstantClass._BlankName, Names(customers)[0]);
                Assert.Contains("株式会社サンプル工業", Names(customers));
                // The grid's unit and detail columns are bound to DataTables whose Display column
                // holds the text the user sees.
                var units = (DataTable)TestSupport.Get<DataGridViewComboBoxColumn>(form, "clm_Unit").DataSource;
                Assert.Contains("個", units.Rows.Cast<DataRow>().Select(r => r["Display"].ToString()));
                var items = (DataTable)TestSupport.Get<DataGridViewComboBoxColumn>(form, "clm_Detail").DataSource;
                Assert.Contains("その他", items.Rows.Cast<DataRow>().Select(r => r["Display"].ToString()));
            }
        }

        [Fact]
        public void CustomerReferenceOpensTheChosenCustomer()
        {
            using (var form = new SalesInput.SalesInputForm())
            {
                Load(form, "SalesInputForm_Load");
                // ItemSelect picks customer 1001 by its id, and the reference button then opens a
                // modal list whose callback reads column 1 of that list's only grid while the
                // dialog is still open.
                TestSupport.Get<CustomComboBox>(form, "cmb_CustomerName").ItemSelect("1001");
                string[] shown = null;

                TestSupport.Answering(() => TestSupport.Call(form, "btn_EstimateVersionRef_Click", form, EventArgs.Empty),
                    f => shown = f.Controls.OfType<DataGridView>().Single().Rows.Cast<DataGridViewRow>().Select(r => r.Cells[1].Value.ToString()).ToArray());

                Assert.Contains("株式会社サンプル工業", shown);
            }
        }

        [Fact]
        public void SalesListLoadFillsTheBillingPartiesAndPatterns()
        {
            using (var form = new SalesListForm())
            {
                Load(form, "SalesListForm_Load");

                var billing = Names(TestSupport.Get<CustomComboBox>(form, "cmb_CustomersData"));
                Assert.Equal(CommonProcessLib.CommonConstantClass._BlankName, billing[0]);
                Assert.Contains("有限会社テスト製作所", billing);
                Assert.Equal(CommonProcessLib.CommonConstantClass._BlankName, Names(TestSupport.Get<CustomComboBox>(form, "cmb_SearchPattern"))[0]);
                // With no user action, the confirmed radio button is the one left checked after
                // Load.
                Assert.True(TestSupport.Get<RadioButton>(form, "rdb_Confirm").Checked);
            }
        }

        [Fact]
        public void ReceivablesLoadListsAllBillingPartiesAfterAll()
        {
            using (var form = new SellTakesResidual.SellTakesResidualForm())
            {
                Load(form, "SellTakesResidualForm_Load");

                var billing = Names(TestSupport.Get<CustomComboBox>(form, "cmb_CustomersData"));
                // Unlike the sales list, the receivables form offers 全て rather than a blank as its
                // first billing party.
                Assert.Equal("全て", billing[0]);
                Assert.Contains("株式会社サンプル工業", billing);
            }
        }

        [Fact]
        public void PaymentComparisonLoadListsTheBillingParties()
        {
            using (var form = new PaymentDiff.PaymentDiffForm())
            {
                Load(form, "PaymentDiffForm_Load");

                var billing = Names(TestSupport.Get<CustomComboBox>(form, "cmb_CustomersData"));
                Assert.Equal("全て", billing[0]);
                Assert.Contains("株式会社サンプル工業", billing);
            }
        }
    }
}
