/*
 * Extends the shared grid control with per-column rules for a detail grid. Column 3 holds a
 * free-text parts list, and columns 5 to 9 are master lookups. Each lookup is a combo box cell
 * bound to a DataTable whose column 0 holds an ID and column 1 a name. The constructor subscribes
 * the handlers. Validation turns a typed or chosen name into its ID, formatting shows the ID as
 * its name again, and the value-changed and added-row handlers convert any names left in cells
 * back to IDs. GetDatas reads the rows through the base class and turns the non-empty ones into
 * 業務詳細マスター records.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using CommonProcessLib.Control.DataGridViewControl;
using CommonProcessLib.Control.ControlData;
using System.Data;

namespace ProcessDirective
{
    using CommonClassLib.Types.Db.Tables.PostgreSQL;

    public class ProcessDirectiveDataGridViewControl : DataGridViewControl
    {
        #region フィールド変数

        private const int ROW_MAX = 10;

        /// <summary>
        /// The grid passed to the constructor. Every handler and override in this class works on
        /// it.
        /// </summary>
        private DataGridView target;

        // 処理中のコンボボックス表示用
        private Object CellValidatingObject;

        #endregion

        #region コントロールイベント
        /// <summary>
        /// 
        /// </summary>
        /// <param name="target"></param>
        /// <param name="IsKeyDown"></param>
        /// <exception cref="System.Exception" />
        public ProcessDirectiveDataGridViewControl(DataGridView target, bool IsKeyDown, List<DataGridViewControlData> controlDataList) : base(target, IsKeyDown, controlDataList)
        {
            // The handlers are attached once, here, so they stay active for as long as the grid
            // lives.
            this.target = target;
            this.target.CellValueChanged += new DataGridViewCellEventHandler(target_CellValueChanged);
            this.target.CellValidating += new DataGridViewCellValidatingEventHandler(target_CellValidating);
            this.target.EditingControlShowing += new DataGridViewEditingControlShowingEventHandler(target_EditingControlShowing);
            this.target.RowsAdded += new DataGridViewRowsAddedEventHandler(target_RowsAdded);
            this.target.UserAddedRow += new DataGridViewRowEventHandler(target_UserAddedRow);
            this.target.CellFormatting += new DataGridViewCellFormattingEventHandler(target_CellFormatting);

			if (IsKeyDown)
			{
                this.target.KeyDown += new KeyEventHandler(target_KeyDown);
            }
            // Because DataError has a handler, the grid shows this message box in place of its own
            // default error dialog.
            this.target.DataError += new DataGridViewDataErrorEventHandler(target_DataError);
        }

        void target_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            if (e.ColumnIndex == 3)
            {
                DataGridView dg = (DataGridView)sender;
                dg.Rows[e.RowIndex].Cells[e.ColumnIndex].Value = CellValidatingObject;
            }
        }

        void target_DataError(object sender, DataGridViewDataErrorEventArgs e)
        {
            string message = string.Format("(Row:{0}, Cor:{1}) のセルでエラーが発生しました。\r\n説明: {2}", e.RowIndex, e.ColumnIndex, e.Exception.Message);
            MessageBox.Show(message);
        }

        /// <summary>
        /// セル編集表示イベントで、セルでコンボボックスが編集表示されたら発生
        /// 文字数制限等はこちらでやる事
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void target_EditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            // コンボボックスの場合
            if (e.Control is DataGridViewComboBoxEditingControl)
            {
                DataGridView dataGridView = (DataGridView)sender;
                // Columns are matched by name here. DropDown style lets the user type text that is
                // not in the list, and MaxLength limits that text to 50 characters for the data
                // name and to 30 for the other columns.
                if (dataGridView.CurrentCell.OwningColumn.Name == "dataGridDataName")
                {
                    DataGridViewComboBoxEditingControl comboBox;
                    comboBox = (DataGridViewComboBoxEditingControl)e.Control;
                    comboBox.MaxLength = 50;
                    comboBox.DropDownStyle = ComboBoxStyle.DropDown;
                }

                if (dataGridView.CurrentCell.OwningColumn.Name == "dataGridMaterial")
                {
                    DataGridViewComboBoxEditingControl comboBox;
                    comboBox = (DataGridViewComboBoxEditingControl)e.Control;
                    comboBox.MaxLength = 30;
                    comboBox.DropDownStyle = ComboBoxStyle.DropDown;
                }

                if (dataGridView.CurrentCell.OwningColumn.Name == "dataGridColor")
                {
                    DataGridViewComboBoxEditingControl comboBox;
                    comboBox = (DataGridViewComboBoxEditingControl)e.Control;
                    comboBox.MaxLength = 30;
                    comboBox.DropDownStyle = ComboBoxStyle.DropDown;
                }

                if (dataGridView.CurrentCell.OwningColumn.Name == "dataGridPrint") 
                {
                    DataGridViewComboBoxEditingControl comboBox;
                    comboBox = (DataGridViewComboBoxEditingControl)e.Control;
                    comboBox.MaxLength = 30;
                    comboBox.DropDownStyle = ComboBoxStyle.DropDown;
                }

                if (dataGridView.CurrentCell.OwningColumn.Name == "dataGridFinishing")
                {
                    DataGridViewComboBoxEditingControl comboBox;
                    comboBox = (DataGridViewComboBoxEditingControl)e.Control;
                    comboBox.MaxLength = 30;
                    comboBox.DropDownStyle = ComboBoxStyle.DropDown;
                }

                if (dataGridView.CurrentCell.OwningColumn.Name == "dataGridLogistics")
                {
                    DataGridViewComboBoxEditingControl comboBox;
                    comboBox = (DataGridViewComboBoxEditingControl)e.Control;
                    comboBox.MaxLength = 30;
                    comboBox.DropDownStyle = ComboBoxStyle.DropDown;
                }

                // Mono の編集用コンボボックスはセルの値を選ばない(リストの先頭のまま)ので、マスターの列ではセルの値を選ぶ(.NET では選択済み)
                if (dataGridView.CurrentCell.ColumnIndex >= 5 && dataGridView.CurrentCell.ColumnIndex <= 9)
                {
                    // This block uses column indices 5 to 9, the master columns, while the blocks
                    // above use column names.
                    ComboBox masterComboBox = (ComboBox)e.Control;
                    if (dataGridView.CurrentCell.Value == null)
                    {
                        masterComboBox.SelectedIndex = -1;
                    }
                    else
                    {
                        // The cell stores an ID, so the ID is selected through SelectedValue, not
                        // through the text.
                        masterComboBox.SelectedValue = dataGridView.CurrentCell.Value;
                    }
                }
            }
        }

        /// <summary>
        /// 押されたキーによる処理を実装する
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void target_KeyDown(object sender, KeyEventArgs e)
        {
        }

		/// <summary>
		/// 見積品目データ用フォームでの部品名称検証
		/// </summary>
        /// <history>
        /// 2009.09.24 機能追加 データ名を明示的にDataGirdView上で選択した場合にセットしたリストにその値が無い場合はリストに追加する
        /// </history>
        /// <param name="sender"></param>
		/// <param name="e"></param>
		private void target_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
		{
			try
			{
                // Only columns 3 and 5 to 9 are validated. Edits in any other column pass through
                // unchanged.
                switch (e.ColumnIndex)
				{
					// 部品名称の場合
					case 3:

                        DataGridView pathGrid = (DataGridView)sender;
						DataGridViewCell cell = pathGrid.Rows[e.RowIndex].Cells[e.ColumnIndex];
                        DataGridViewComboBoxCell cb = (DataGridViewComboBoxCell)cell;

                        // データ名の選択リストにセルの値が含まれていない場合
                        if (!cb.Items.Contains(e.FormattedValue))
                        {
                            // セルの値を一度文字列として取得
                            string strFormattedValue = e.FormattedValue.ToString();

                            // Null, String.Empty以外の場合、リストを更新する。
                            if (!String.IsNullOrEmpty(strFormattedValue))
                            {
                                // コンボボックスのリストに追加する
                                cb.Items.Add(strFormattedValue);
                                // セルを更新する
                                pathGrid.CommitEdit(DataGridViewDataErrorContexts.Commit);
                            }
                            else
                            {
                                // An empty value that is not in the list leaves the switch at
                                // once, so the cell is not rewritten.
                                break;
                            }
                        }

                        CellValidatingObject = e.FormattedValue;
                        if (String.IsNullOrEmpty(e.FormattedValue.ToString()) == true)
                        {
                            CellValidatingObject = String.Empty;
                        }
                        // The validated text, or String.Empty, is written straight into the cell.
                        pathGrid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value = CellValidatingObject;
                        break;

                    // 材質 / 硬度
                    case 5:
                    case 6:
                    case 7:
                    case 8:
                    case 9:
                        DataGridView dg = (DataGridView)sender;
                        DataGridViewCell c = dg.Rows[e.RowIndex].Cells[e.ColumnIndex];
                        DataGridViewComboBoxCell dgvcb = (DataGridViewComboBoxCell)c;

                        // 選択されたItemNameから更新用に設定したリストから対象のItemIDを戻り値として設定する
                        string itemCheck = e.FormattedValue.ToString();
                        // Clearing a master column sets the cell to null, which means no
                        // selection.
                        if (string.IsNullOrEmpty(itemCheck))
                        {
                            dg.Rows[e.RowIndex].Cells[e.ColumnIndex].Value = null;
                            this.CellValidatingObject = null;
                        }
                        else
                        {
                            // コンボボックスの項目を配列として取得
                            DataTable dt = (DataTable)dgvcb.DataSource;
                            // データが含まれているかのチェック
                            bool wIsContains = false;
                            // 含まれている項目のID
                            object wContainsID = 0;
                            // 設定されている最大値
                            Int32 wMaxID = 0;

                            // The loop tracks the largest ID it has seen so far. When a name
                            // matches, wMaxID is overwritten with the matching row's ID and the
                            // loop stops, so from then on wMaxID holds the chosen ID. Example:
                            // rows (1,"A"), (3,"B"), (2,"C"). Typing "B" gives 3. Typing "D" in
                            // column 9 scans all rows, gets a maximum of 3, and adds (4,"D"). An
                            // ID that is not a number makes int.Parse throw, and the outer catch
                            // shows that message.
                            for (int i = 0; i < dt.Rows.Count; i++)
                            {
                                if (!string.IsNullOrEmpty(dt.Rows[i].ItemArray[0].ToString()))
                                {
                                    if (wMaxID < int.Parse(dt.Rows[i].ItemArray[0].ToString()))
                                    {
                                        wMaxID = int.Parse(dt.Rows[i].ItemArray[0].ToString());
                                    }

                                    // DataSet内に含まれているか
                                    if (dt.Rows[i].ItemArray[1].Equals(e.FormattedValue))
                                    {
                                        // 含まれている
                                        wIsContains = true;
                                        
                                        // 同アイテム名の項目が存在した場合
                                        wContainsID = System.Convert.ToInt32(dt.Rows[i].ItemArray[0]);
                                        wMaxID = System.Convert.ToInt32(wContainsID);
                                        // 一度見つかればそこで終える
                                        break;
                                    }
                                }
                            }

                            // DataSet内に含まれていない
                            if (!wIsContains)
                            {
                                // 品物記入欄のみ、更新を許可する
                                if (e.ColumnIndex == 9)
                                {
                                    wMaxID++;
                                    dt.Rows.Add(wMaxID.ToString(), e.FormattedValue);

                                    // 追加された内容を反映させる
                                    dg.CommitEdit(DataGridViewDataErrorContexts.Commit);
                                }
                                else
                                {
                                    // 品物名欄以外の処理内容
                                    string InputedDataError = string.Empty;
                                    // Chooses the label for the error message. Column 9 never gets
                                    // here, so it has no case.
                                    switch (e.ColumnIndex)
                                    {
                                        // 材質 / 硬度
                                        case 5:
                                            InputedDataError = "材質 / 硬度";
                                            break;
                                        // 色
                                        case 6:
                                            InputedDataError = "色";
                                            break;
                                            // 表面処理
                                        case 7:
                                            InputedDataError = "表面処理";
                                            break;
                                            // 塗装仕様
                                        case 8:
                                            InputedDataError = "塗装仕様";
                                            break;
                                    }

                                    string ErrorMessage = "『{0}』を追加するにはマスターに登録する必要が有ります。" + Environment.NewLine + "システム担当者に連絡して下さい。";
                                    ErrorMessage = string.Format(ErrorMessage,InputedDataError);
                                    MessageBox.Show(ErrorMessage,
                                           Application.ProductName,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Asterisk,
                                           MessageBoxDefaultButton.Button1);

                                    // Cancel keeps the user in the cell until a registered entry
                                    // is chosen or the cell is cleared. The return skips the ID
                                    // assignment below.
                                    e.Cancel = true;
                                    return;
                                }
                            }
                            // 決定後のIDをセットする
                            dg.Rows[e.RowIndex].Cells[e.ColumnIndex].Value = wMaxID.ToString();
                       }


                        break;

				}
			}
			catch (Exception ex)
			{
				// An exception is only reported. The edit is not cancelled, so the value the user
				// typed still goes through.
				MessageBox.Show(ex.Message,
				Application.ProductName,
				MessageBoxButtons.OK,
				MessageBoxIcon.Hand,
				MessageBoxDefaultButton.Button1);
			}
		}

        private void target_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            try
            {
                switch (e.ColumnIndex)
                {
                    case 5:
                    case 6:
                    case 7:
                    case 8:
                    case 9:
                        DataGridView g = (DataGridView)sender;
                        // Mono は編集の確定で表示名(選ばなければ "")をそのまま値にする(DisplayMember から ValueMember に戻さない)ので、
                        // マスターの名称はそのIDに、"" は未選択に戻す(.NET ではここに来る値は既にIDか空)
                        DataGridViewComboBoxCell comboCell = (DataGridViewComboBoxCell)g.Rows[e.RowIndex].Cells[e.ColumnIndex];
                        DataTable list = comboCell.DataSource as DataTable;
                        // Runs only when the value is a string that is not one of the IDs. Setting
                        // comboCell.Value below raises this event again, but the new value then
                        // matches an ID or is not a string, so the second call changes nothing.
                        if (list != null && comboCell.Value is string && !list.Rows.Cast<DataRow>().Any(row => row[0].Equals(comboCell.Value)))
                        {
                            DataRow named = list.Rows.Cast<DataRow>().FirstOrDefault(row => row[1].Equals(comboCell.Value));
                            if (named != null)
                            {
                                // Example: rows (1,"A"), (2,"B"). A cell holding "B" becomes the
                                // ID object from row 2.
                                comboCell.Value = named[0];
                            }
                            else if (comboCell.Value.Equals(string.Empty))
                            {
                                // A name that matches no row and is not empty is left as it is.
                                comboCell.Value = null;
                            }
                        }
                        break;

                    case 3:
                        break;

                    case 4:
                        break;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message,
                Application.ProductName,
                MessageBoxButtons.OK,
                MessageBoxIcon.Hand,
                MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 明細データの行が追加されたときテーブルにも追加していく
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void target_RowsAdded(object sender, EventArgs e)
        {
            try
            {
                // Whatever the range in e, only the grid's last row is bound. When several rows
                // are added in one call, the others are not set up here.
                DataGridViewRowsAddedEventArgs rae = (DataGridViewRowsAddedEventArgs)e;
                this.SetDataTable(target.Rows.Count - 1);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message,
                Application.ProductName,
                MessageBoxButtons.OK,
                MessageBoxIcon.Hand,
                MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 入力行で入力が始まったとき(Mono は新しい入力行に RowsAdded を起こさず UserAddedRow だけを起こすので、
        /// リストの無い入力行にはここで設定する。.NET では RowsAdded で設定済み)
        /// </summary>
        private void target_UserAddedRow(object sender, DataGridViewRowEventArgs e)
        {
            // A null DataSource in column 5 is taken as the sign that the row's lists have not
            // been bound yet, which stops a row already set up by RowsAdded from being set up
            // twice.
            if (((DataGridViewComboBoxCell)this.target.Rows[e.Row.Index].Cells[5]).DataSource == null)
            {
                this.SetDataTable(e.Row.Index);
            }
            // Mono は入力行で始めた部品を確定すると、その行に選んだマスターの名称を CellValueChanged なしで書き込むので、
            // 確定した前の行の名称もIDに戻す(.NET では前の行の値は既にID)
            for (int col = 5; e.Row.Index > 0 && col <= 9; col++)
            {
                target_CellValueChanged(sender, new DataGridViewCellEventArgs(col, e.Row.Index - 1));
            }
        }

        /// <summary>
        /// セルの表示(Mono のコンボボックスセルは DisplayMember で表示しないので、マスターのIDはその名称で表示する。
        /// .NET でも表示は同じ)
        /// </summary>
        private void target_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            // Header cells have negative indices, and they and any cell that is not a combo box
            // cell are skipped.
            DataGridViewComboBoxCell comboCell = e.RowIndex < 0 || e.ColumnIndex < 0 ? null : this.target.Rows[e.RowIndex].Cells[e.ColumnIndex] as DataGridViewComboBoxCell;
            DataTable list = comboCell == null ? null : comboCell.DataSource as DataTable;
            // Looks up the row whose column 0 equals the cell value, using object Equals, so the
            // ID's type has to match the cell value's type. If no row matches, the raw value is
            // shown unchanged.
            DataRow named = list == null || e.Value == null ? null : list.Rows.Cast<DataRow>().FirstOrDefault(row => row[0].Equals(e.Value));
            if (named != null)
            {
                e.Value = named[1];
                // FormattingApplied tells the grid that e.Value is already the final display
                // value.
                e.FormattingApplied = true;
            }
        }

        #endregion

        #region コントロール共通処理

        /// <summary>
        /// DataGridViewにコントロールで設定されたデータをDataTableLoadでロードする
        /// </summary>
        /// <exception cref="System.Exception" />
        public override void SetDataTable(int rowIndex)
        {
            try
            {
                // The base class loads the row's lists. Column 3 is cleared afterwards, so a new
                // row starts with no data name selected.
                base.SetDataTable(rowIndex);
                this.target.Rows[rowIndex].Cells[3].Value = null;
            }
            catch (Exception ex)
            {
                // Errors are shown to the user and not rethrown, so the grid event that called
                // this method is not interrupted.
                MessageBox.Show(ex.Message,
                Application.ProductName,
                MessageBoxButtons.OK,
                MessageBoxIcon.Hand,
                MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// ALL行削除(管理テーブルも削除する)
        /// </summary>
        /// <exception cref="System.Exception" />
        public override void DeleteRowAll()
        {
            try
            {
                // i is fixed at the starting Count - 1, so the first row is removed that many
                // times and one row always remains. For example, 4 rows means 3 removals.
                for (int i = this.target.Rows.Count - 1, j = 0; j < i; j++)
                {
                    this.target.Rows.RemoveAt(0);
                }
                // deleteBuffer is inherited from the base class and is reset to an empty list
                // together with the rows.
                this.deleteBuffer = new List<int>();
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// DataGridViewのデータをDataTable型で取得する
        /// </summary>
        /// <param name="KKNM_DataTable">KKNM_DataTable型データテーブル(DetailsData)</param>
        ///<exception cref="System.Exception" />
        public bool GetDatas(ref List<業務詳細マスターTableDataSetType> Datas, int wrkID)
        {
            try
            {
                // The caller's list is replaced, not appended to. The local target from the base
                // GetDatas hides the grid field of the same name.
                Datas = new List<業務詳細マスターTableDataSetType>();
                List<object[]> target = this.GetDatas();
                int index = 1;

                //リストに取得したデータを保持
                foreach (object[] values in target)
                {
                    // A row is kept if any of values 2 to 10 is non-null. Value 3 also has to be
                    // non-empty, so a row whose only content is an empty string in value 3 is
                    // skipped.
                    if ((string)values[2] != null ||
                        (string)values[3] != null && !string.IsNullOrEmpty(values[3].ToString()) ||
                         (string)values[4] != null ||
                         (string)values[5] != null ||
                         (string)values[6] != null ||
                         (string)values[7] != null ||
                         (string)values[8] != null ||
                         (string)values[9] != null ||
                         (string)values[10] != null)
                    {
                        業務詳細マスターTableDataSetType data = new 業務詳細マスターTableDataSetType();
                        data.業務ID = wrkID;
                        // Numbering starts at 1 and counts only the rows that are kept. If the
                        // first row is skipped, the second becomes detail 1.
                        data.業務詳細ID = index;
                        if (values[2] != null)
                        {
                            data.部品名称 = values[2].ToString();
                        }
                        else
                        {
                            data.部品名称 = null;
                        }
                        if (values[3] != null)
                        {
                            data.データ名 = values[3].ToString();
                        }
                        else
                        {
                            data.データ名 = null;
                        }
                        if (values[4] != null)
                        {
                            // The quantity is parsed with int.Parse. Text that is not a number
                            // throws, and the exception is rethrown to the caller.
                            data.個数 = int.Parse(values[4].ToString());
                        }
                        if (values[5] != null)
                        {
                            data.材質硬度ID = values[5].ToString();
                        }
                        else
                        {
                            data.材質硬度ID = null;
                        }
                        if (values[6] != null)
                        {
                            data.色ID = values[6].ToString();
                        }
                        else
                        {
                            data.色ID = null;
                        }
                        if (values[7] != null)
                        {
                            data.表面処理ID = values[7].ToString();
                        }
                        // When values 7, 8 or 9 are null, their ID fields are not assigned at all,
                        // unlike the fields above that are set to null explicitly.
                        if (values[8] != null)
                        {
                            data.塗装仕様ID = values[8].ToString();
                        }
                        if (values[9] != null)
                        {
                            data.手配先ID= values[9].ToString();
                        }
                        if (values[10] != null)
                        {
                            data.備考 = values[10].ToString();
                        }
                        else
                        {
                            data.備考 = null;
                        }
                        Datas.Add(data);
                        index++;
                    }
                }
                // The result is always true. Any failure reaches the caller as an exception.
                return true;
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        #endregion
    }
}
