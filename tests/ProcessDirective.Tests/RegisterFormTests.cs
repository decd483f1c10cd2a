/*
 * Drives RegisterForm the way a user would, through its private handlers and its controls reached
 * by name with TestEnv, then checks the saved rows with SQL through TestEnv.Scalar. Fill and
 * Choose set up one instruction with known master choices, Type edits a parts-grid cell through a
 * real begin and end edit, and Save presses the register button and expects exactly one message.
 * In the parts grid, column 2 is the part name, 3 the file and 4 the count. Columns 5 to 9 hold
 * the 材質/硬度, 色, 表面処理, 塗装仕様 and 手配先 ids, and column 10 a remark.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using CommonControlsLib.Controls;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using Xunit;

namespace ProcessDirective.Tests
{
    /// <summary>
    /// 作業指示書登録 (RegisterForm) through its own handlers: save, look up, save again, new customer, the required-field check, Excel,
    /// and the parts grid as the user edits it on the screen (Mono's DataGridView).
    /// </summary>
    public class RegisterFormTests
    {
        public RegisterFormTests()
        {
            TestEnv.Start();
        }

        private static T Control<T>(RegisterForm form, string name)
        {
            return TestEnv.Get<T>(form, name);
        }

        /// <summary>Picks an entry of a combo box as the user does (the form's SelectedIndexChanged handlers run).</summary>
        private static void Choose(RegisterForm form, string combo, string name)
        {
            CustomComboBox cmb = Control<CustomComboBox>(form, combo);
            // FindStringExact gives -1 for a name not in the list, so the assertion reports a
            // missing master entry instead of letting the test go on with nothing chosen.
            cmb.SelectedIndex = cmb.FindStringExact(name);
            Assert.NotEqual(-1, cmb.SelectedIndex);
        }

        /// <summary>Fills an instruction for customer 1 (contact, maker, sales rep 1) with two parts.</summary>
        private static void Fill(RegisterForm form, string no)
        {
            // The master combos go through Choose so the form's change handlers run in the order a
            // user would trigger them; the delivery and received-material combos only get text.
            Control<TextBox>(form, "txtDrctvNo").Text = no;
            Choose(form, "cmbClient", "株式会社サンプル工業");
            Choose(form, "cmbctctPerson", "鈴木 一郎");
            Choose(form, "cmbMaker", "サンプル電機");
            Choose(form, "cmbMakerUnit", "開発部");
            Choose(form, "cmbOperate", "山田 太郎");
            Control<TextBox>(form, "txtJobName").Text = "筐体試作";
            Control<CustomComboBox>(form, "cmbHowToDelivery").Text = "持参";
            Control<CustomComboBox>(form, "cmbGotData1").Text = "図面";
            var parts = Control<ProcessDirectiveDataGridViewControl>(form, "dgvControl");
            // Each array is the 11 cell values of a row. Inserting at NewRowIndex puts the part
            // just above the new row, so the first part is row 0 and the second row 1. Row 0 gets
            // 材質 1, 色 2, 表面処理 1, no 塗装仕様 and 手配先 1, all as strings.
            parts.Insert(Control<DataGridView>(form, "dgvPartsInfo").NewRowIndex, new object[] { null, null, "上ケース", "case_top.stl", "2", "1", "2", "1", null, "1", null });
            parts.Insert(Control<DataGridView>(form, "dgvPartsInfo").NewRowIndex, new object[] { null, null, "下ケース", "case_bottom.stl", "3", "2", "1", null, "2", "2", "急ぎ" });
        }

        private static void Save(RegisterForm form, string message = "データ登録が完了しました")
        {
            using (var dialogs = new Dialogs())
            {
                TestEnv.Handler(form, "btnRegist_Click");
                // The whole message list must equal the one expected message, so an extra warning
                // or a missing confirmation both fail.
                Assert.Equal(new[] { message }, dialogs.Messages);
            }
        }

        /// <summary>Puts text in a cell of the shown parts grid as the user does: edit begun, text in the editing control (none: left as shown), edit ended.</summary>
        private static void Type(DataGridView grid, int row, int column, string text)
        {
            grid.CurrentCell = grid.Rows[row].Cells[column];
            // BeginEdit(true) opens the cell's editing control with its text selected, and EndEdit
            // commits what that control holds, as leaving the cell would.
            grid.BeginEdit(true);
            if (text != null) grid.EditingControl.Text = text;
            grid.EndEdit();
            // DoEvents lets messages posted during the edit run before the next step reads the
            // grid.
            Application.DoEvents();
        }

        [Fact]
        public void Every_row_typed_into_and_the_row_left_after_clearing_carry_the_master_lists()
        {
            using (var form = TestEnv.OpenRegisterForm(true))
            using (var dialogs = new Dialogs())
            {
                DataGridView grid = Control<DataGridView>(form, "dgvPartsInfo");
                // Typing into the new row starts a part there, so these two lines create rows 0
                // and 1 and leave a fresh new row at index 2.
                Type(grid, grid.NewRowIndex, 2, "上ケース");
                Type(grid, grid.NewRowIndex, 2, "下ケース");
                Type(grid, 1, 6, "黒");

                // Three rows are the two parts plus the new row. The check covers the new row too:
                // each of columns 5 to 9 must be a combo cell with a list.
                Assert.Equal(3, grid.Rows.Count);
                Assert.All(grid.Rows.Cast<DataGridViewRow>(), row => Assert.All(Enumerable.Range(5, 5), col => Assert.NotNull(((DataGridViewComboBoxCell)row.Cells[col]).DataSource)));
                TestEnv.Handler(form, "btnClear_Click");
                // After clearing, row 0 is the row left, and its 手配先 combo must still have its
                // list.
                Assert.NotNull(((DataGridViewComboBoxCell)grid.Rows[0].Cells[9]).DataSource);
                Assert.Empty(dialogs.Messages);
            }
        }

        [Fact]
        public void Names_chosen_in_the_master_columns_are_kept_and_saved_as_their_ids_and_shown_as_names()
        {
            string no = TestEnv.NewNo();
            using (var form = TestEnv.OpenRegisterForm(true))
            {
                Fill(form, no);
                DataGridView grid = Control<DataGridView>(form, "dgvPartsInfo");
                string[] names = { "ウレタン A90", "ナチュラル", "磨き", "艶消し", "協力会社A" };
                for (int col = 5; col <= 9; col++)
                {
                    Type(grid, 0, col, names[col - 5]);
                }

                // Values hold ids while FormattedValue shows the names; for example ウレタン A90 in
                // column 5 is stored as "2" and ナチュラル in column 6 as "1".
                Assert.Equal(new object[] { "2", "1", "2", "1", "2" }, Enumerable.Range(5, 5).Select(col => grid.Rows[0].Cells[col].Value));
                Assert.Equal(names, Enumerable.Range(5, 5).Select(col => grid.Rows[0].Cells[col].FormattedValue));
                Save(form);
            }

            // 業務詳細id 1 is the first part, and concat_ws joins the five ids in column order, so
            // "2,1,2,1,2" matches the ids seen in the grid.
            Assert.Equal("2,1,2,1,2", TestEnv.Scalar("SELECT concat_ws(',', d.\"材質/硬度id\", d.色id, d.表面処理id, d.塗装仕様id, d.手配先id) FROM 業務詳細マスター d JOIN 業務マスター w USING (業務id) WHERE w.指示書no = @p0 AND d.業務詳細id = 1", no));
        }

        [Fact]
        public void A_part_begun_by_choosing_in_a_master_column_is_saved_with_the_masters_id()
        {
            string no = TestEnv.NewNo();
            using (var form = TestEnv.OpenRegisterForm(true))
            {
                Fill(form, no);
                DataGridView grid = Control<DataGridView>(form, "dgvPartsInfo");
                // Choosing a 材質 in the new row starts the third part, row 2, before any name is
                // given; the name is typed afterwards.
                Type(grid, grid.NewRowIndex, 5, "ウレタン A90");
                Type(grid, 2, 2, "蓋");

                Assert.Equal("2", grid.Rows[2].Cells[5].Value);
                Save(form);
            }

            // The third part is saved as 業務詳細id 3, with its name and the 材質 id picked by name.
            Assert.Equal("蓋|2", TestEnv.Scalar("SELECT d.部品名称 || '|' || d.\"材質/硬度id\" FROM 業務詳細マスター d JOIN 業務マスター w USING (業務id) WHERE w.指示書no = @p0 AND d.業務詳細id = 3", no));
        }

        [Fact]
        public void Opening_a_master_cell_and_leaving_it_without_a_choice_keeps_its_value()
        {
            using (var form = TestEnv.OpenRegisterForm(true))
            using (var dialogs = new Dialogs())
            {
                Fill(form, TestEnv.NewNo());
                DataGridView grid = Control<DataGridView>(form, "dgvPartsInfo");
                // Each cell is opened and left with no typed text. Row 1's 塗装仕様 holds "2" from
                // Fill, row 0's is empty and row 0's 色 holds "2", and all three must come back
                // unchanged.
                Type(grid, 1, 8, null);
                Type(grid, 0, 8, null);
                Type(grid, 0, 6, null);

                Assert.Equal(new object[] { "2", null, "2" }, new[] { grid.Rows[1].Cells[8], grid.Rows[0].Cells[8], grid.Rows[0].Cells[6] }.Select(cell => cell.Value));
                Assert.Empty(dialogs.Messages);
            }
        }

        [Fact]
        public void Deleting_the_first_part_with_the_Delete_key_moves_the_second_part_and_its_image_up()
        {
            string no = TestEnv.NewNo();
            // Two small images in the temp folder, named after the instruction number so each run
            // writes its own files.
            string[] images = { Path.Combine(Path.GetTempPath(), no + "a.png"), Path.Combine(Path.GetTempPath(), no + "b.png") };
            foreach (string image in images)
            {
                using (var bitmap = new System.Drawing.Bitmap(4, 4)) bitmap.Save(image);
            }
            using (var form = TestEnv.OpenRegisterForm(true))
            {
                Fill(form, no);
                // setPicture ties each image to a part index: 0 for the first part, 1 for the
                // second.
                TestEnv.Call(form, "setPicture", 0, images[0]);
                TestEnv.Call(form, "setPicture", 1, images[1]);
                DataGridView grid = Control<DataGridView>(form, "dgvPartsInfo");
                // The current cell sits on row 1 while only row 0 is selected, and the assertions
                // show that the selected row is the one deleted.
                grid.CurrentCell = grid.Rows[1].Cells[2];
                grid.ClearSelection();
                grid.Rows[0].Selected = true;
                // OnKeyDown is protected, so it is called through reflection to make the grid
                // handle Delete as if the key were pressed.
                typeof(Control).GetMethod("OnKeyDown", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(grid, new object[] { new KeyEventArgs(Keys.Delete) });
                Application.DoEvents();

                // Row 0 now holds the former second part, renumbered to 1 in column 1. The first
                // text box, hidden path label and picture box follow it, and the second picture
                // box is emptied.
                Assert.Equal("下ケース", grid.Rows[0].Cells[2].Value);
                Assert.Equal(1, grid.Rows[0].Cells[1].Value);
                Assert.Equal("下ケース", Control<CustomTextBox>(form, "txtParts1").Text);
                Assert.Equal(images[1], Control<CustomLabel>(form, "lblinvisible1").Text);
                Assert.NotNull(Control<PictureBox>(form, "pictureBox1").Image);
                Assert.Null(Control<PictureBox>(form, "pictureBox2").Image);
                Save(form);
            }

            // string_agg over all detail rows shows a single saved part, carrying the second
            // image's path.
            Assert.Equal("下ケース|" + images[1], TestEnv.Scalar("SELECT string_agg(d.部品名称 || '|' || d.画像ファイルパス, ',') FROM 業務詳細マスター d JOIN 業務マスター w USING (業務id) WHERE w.指示書no = @p0", no));
        }

        [Fact]
        public void Deleting_the_eleventh_part_with_the_Delete_key_keeps_the_first_ten()
        {
            using (var form = TestEnv.OpenRegisterForm(true))
            {
                Fill(form, TestEnv.NewNo());
                DataGridView grid = Control<DataGridView>(form, "dgvPartsInfo");
                var parts = Control<ProcessDirectiveDataGridViewControl>(form, "dgvControl");
                // Fill adds two parts and the loop adds nine more, 部品3 to 部品11, so row 10 is the
                // eleventh part.
                for (int i = 3; i <= 11; i++)
                {
                    parts.Insert(grid.NewRowIndex, new object[] { null, null, "部品" + i, null, "1", null, null, null, null, null, null });
                }
                grid.CurrentCell = grid.Rows[10].Cells[2];
                grid.ClearSelection();
                grid.Rows[10].Selected = true;
                typeof(Control).GetMethod("OnKeyDown", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(grid, new object[] { new KeyEventArgs(Keys.Delete) });
                Application.DoEvents();

                // The new row is skipped; the ten rows left are the first ten parts in their
                // order.
                Assert.Equal(new[] { "上ケース", "下ケース", "部品3", "部品4", "部品5", "部品6", "部品7", "部品8", "部品9", "部品10" },
                    grid.Rows.Cast<DataGridViewRow>().Where(row => !row.IsNewRow).Select(row => row.Cells[2].Value));
            }
        }

        [Fact]
        public void A_new_instruction_with_two_parts_is_saved_and_read_back()
        {
            string no = TestEnv.NewNo();
            using (var form = TestEnv.OpenRegisterForm())
            {
                Fill(form, no);
                Save(form);
            }

            // Fill's choices are stored as customer, contact and sales rep id 1, and the received
            // material 図面 as id '2'.
            Assert.Equal("筐体試作", TestEnv.Scalar("SELECT jobname FROM 業務マスター WHERE 指示書no = @p0 AND 顧客id = 1 AND 担当者id = 1 AND 社員id = 1 AND 入手資料id1 = '2'", no));
            // The second part is 業務詳細id 2, with count 3 and 手配先 id '2'.
            Assert.Equal("下ケース", TestEnv.Scalar("SELECT d.部品名称 FROM 業務詳細マスター d JOIN 業務マスター w USING (業務id) WHERE w.指示書no = @p0 AND d.業務詳細id = 2 AND d.個数 = 3 AND d.手配先id = '2'", no));

            using (var form = TestEnv.OpenRegisterForm())
            {
                Control<TextBox>(form, "txtDrctvNo").Text = no;
                // A fresh form looks the instruction up by number, which refills the header, the
                // contact's phone number and the parts grid.
                TestEnv.Handler(form, "btnDirectiveNoSrch_Click");

                Assert.Equal("株式会社サンプル工業", Control<CustomComboBox>(form, "cmbClient").Text);
                Assert.Equal("03-0000-0011", Control<CustomTextBox>(form, "txtTelNo").Text);
                Assert.Equal("筐体試作", Control<TextBox>(form, "txtJobName").Text);
                Assert.Equal("1", Control<CustomComboBox>(form, "cmbOperate").SelectedItem.Id);
                Assert.Equal("図面", Control<CustomComboBox>(form, "cmbGotData1").Text);
                DataGridView grid = Control<DataGridView>(form, "dgvPartsInfo");
                Assert.Equal(new[] { "上ケース", "下ケース" }, grid.Rows.Cast<DataGridViewRow>().Where(row => !row.IsNewRow).Select(row => (string)row.Cells[2].Value));
                // Row 0's 色 column comes back as id "2", as Fill set it.
                Assert.Equal("2", grid.Rows[0].Cells[6].Value);
                Assert.Equal("下ケース", Control<CustomTextBox>(form, "txtParts2").Text);
            }
        }

        [Fact]
        public void An_instruction_looked_up_changed_and_saved_again_is_replaced_not_doubled()
        {
            string no = TestEnv.NewNo();
            using (var form = TestEnv.OpenRegisterForm())
            {
                Fill(form, no);
                Save(form);
            }
            int id = (int)TestEnv.Scalar("SELECT 業務id FROM 業務マスター WHERE 指示書no = @p0", no);
            // 作業終了日 is set directly in the database, outside the form, so the next save can be
            // checked for keeping it.
            TestEnv.Scalar("UPDATE 業務マスター SET 作業終了日 = CURRENT_DATE WHERE 業務id = @p0", id);

            using (var form = TestEnv.OpenRegisterForm())
            {
                Control<TextBox>(form, "txtDrctvNo").Text = no;
                TestEnv.Handler(form, "btnDirectiveNoSrch_Click");
                Control<TextBox>(form, "txtJobName").Text = "筐体試作 2版";
                Control<DataGridView>(form, "dgvPartsInfo").Rows[1].Cells[2].Value = "下ケース改";
                Save(form);
            }

            // One row with the same 業務id, the new job name and the end date still set shows the
            // instruction was updated in place, not inserted twice.
            Assert.Equal(1L, TestEnv.Scalar("SELECT COUNT(*) FROM 業務マスター WHERE 指示書no = @p0 AND 業務id = @p1 AND jobname = '筐体試作 2版' AND 作業終了日 = CURRENT_DATE", no, id));
            // The detail rows now match the grid: two parts in order, the second under its new
            // name.
            Assert.Equal("上ケース,下ケース改", TestEnv.Scalar("SELECT string_agg(部品名称, ',' ORDER BY 業務詳細id) FROM 業務詳細マスター WHERE 業務id = @p0", id));
        }

        [Fact]
        public void A_new_customer_name_creates_its_master_rows()
        {
            // The customer name ends in the instruction number, so it is new on each run and
            // matches no existing master row.
            string no = TestEnv.NewNo(), client = "新規顧客" + no;
            using (var form = TestEnv.OpenRegisterForm())
            {
                Control<TextBox>(form, "txtDrctvNo").Text = no;
                // Customer, contact and maker are typed as text rather than chosen from their
                // lists.
                Control<CustomComboBox>(form, "cmbClient").Text = client;
                Control<CustomComboBox>(form, "cmbctctPerson").Text = "佐藤 三郎";
                Control<CustomTextBox>(form, "txtTelNo").Text = "045-000-0000";
                Control<CustomComboBox>(form, "cmbMaker").Text = "新メーカー";
                Choose(form, "cmbOperate", "山田 太郎");
                Control<TextBox>(form, "txtJobName").Text = "治具製作";
                Save(form);
            }

            // The save adds a 顧客マスター row with 取引区分 '1'. Its id links the rows checked next:
            // contact 1 with the typed phone, the maker, rank F for sales rep 1 and the
            // instruction itself.
            int clientId = (int)TestEnv.Scalar("SELECT 顧客id FROM 顧客マスター WHERE 会社名 = @p0 AND 取引区分 = '1'", client);
            Assert.Equal("045-000-0000", TestEnv.Scalar("SELECT 電話番号 FROM 顧客担当者マスター WHERE 顧客id = @p0 AND 担当者id = 1 AND 氏名 = '佐藤 三郎'", clientId));
            Assert.Equal("新メーカー", TestEnv.Scalar("SELECT メーカー名 FROM メーカーマスター WHERE 顧客id = @p0", clientId));
            Assert.Equal("F", TestEnv.Scalar("SELECT ランク FROM 顧客ランクマスター WHERE 顧客id = @p0 AND 営業担当者id = 1", clientId));
            Assert.Equal(clientId, TestEnv.Scalar("SELECT 顧客id FROM 業務マスター WHERE 指示書no = @p0 AND 担当者id = 1", no));
        }

        [Fact]
        public void An_empty_job_name_is_refused_with_its_message_and_nothing_is_saved()
        {
            string no = TestEnv.NewNo();
            using (var form = TestEnv.OpenRegisterForm())
            {
                Fill(form, no);
                Control<TextBox>(form, "txtJobName").Text = "";
                Save(form, "JOBnameを入力して下さい。");
            }

            // Nothing was written under the number after the refusal.
            Assert.Equal(0L, TestEnv.Scalar("SELECT COUNT(*) FROM 業務マスター WHERE 指示書no = @p0", no));
        }

        [Fact]
        public void The_Excel_sheet_of_a_two_part_instruction_holds_its_fields_and_parts()
        {
            string no = TestEnv.NewNo();
            // The sheet is written to the production subfolder of txtDataFolder, which is created
            // first, as the instruction number plus .xls.
            string folder = Path.Combine(Path.GetTempPath(), no);
            Directory.CreateDirectory(Path.Combine(folder, "production"));
            using (var form = TestEnv.OpenRegisterForm())
            {
                Fill(form, no);
                Control<TextBox>(form, "txtDataFolder").Text = folder;
                using (var dialogs = new Dialogs())
                {
                    TestEnv.Handler(form, "btnOutputExcel_Click");
                    Assert.EndsWith("に出力しました", Assert.Single(dialogs.Messages));
                }
            }

            using (var file = File.OpenRead(Path.Combine(folder, "production", no + ".xls")))
            {
                ISheet sheet = new HSSFWorkbook(file).GetSheetAt(0);
                // cell takes 1-based row and column numbers as on the sheet and formats the value
                // as Excel would show it.
                Func<int, int, string> cell = (row, col) => new DataFormatter().FormatCellValue(sheet.GetRow(row - 1).GetCell(col - 1));
                Assert.Equal("株式会社サンプル工業", cell(3, 2));
                Assert.Equal("筐体試作", cell(5, 2));
                Assert.Equal("鈴木 一郎", cell(8, 2));
                Assert.Equal(no, cell(26, 2));
                // Row 30 is the first part: name, file and count, then the master names for ids 1,
                // 2 and 1, an empty 塗装仕様 and 手配先 1.
                Assert.Equal(new[] { "上ケース", "case_top.stl", "2", "ABSライク", "黒", "サンドブラスト", "", "社内" }, Enumerable.Range(1, 8).Select(col => cell(30, col)));
                // The second part follows on row 31.
                Assert.Equal("下ケース", cell(31, 1));
            }
            Directory.Delete(folder, true);
        }
    }
}
