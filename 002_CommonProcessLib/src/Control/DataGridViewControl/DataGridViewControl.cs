/*
 * Wraps one WinForms DataGridView to fill rows from object arrays, read them back, keep per-cell
 * combobox choice lists, and copy and paste selected rows with Ctrl+C and Ctrl+V. The
 * DataGridViewControlData list passed in gives, per column index, a DataTable of choices and an
 * Isindispensable flag. Add, Insert and paste all go through SetDataForRow, which gives each
 * combobox cell its own copy of that table, adding the incoming value when it is missing, before
 * the values are written. Ctrl+C fills copyBuffer from the selected rows, and Ctrl+V replays it
 * through Add or Insert depending on isAddFlag. Reads return either raw cell values or
 * DataGridViewData pairs resolved against a combobox's table.
 */
using CommonProcessLib.Control.ControlData;
using CommonProcessLib.Control.Data;
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;

namespace CommonProcessLib.Control.DataGridViewControl
{
    /// <summary>
    /// データグリッドビューコントロールクラスです。
    /// </summary>
    public class DataGridViewControl
    {
        /// <summary>
        /// 処理対象のDataGridView。
        /// </summary>
        DataGridView target;

        /// <summary>
        /// コピーバッファ。
        /// </summary>
        protected List<object[]> copyBuffer;

        /// <summary>
        /// 削除選択バッファ。
        /// </summary>
        protected List<int> deleteBuffer;

        /// <summary>
        /// コピー用行インデックス格納用リスト。
        /// </summary>
        List<int> copyRowsIndex;

        /// <summary>
        /// コントロールデーターリスト。
        /// </summary>
        List<DataGridViewControlData> controlDataList;

        /// <summary>
        /// Add時のデータ挿入方法フラグ。
        /// </summary>
        protected bool isAddFlag;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public DataGridViewControl(DataGridView target, bool IsKeyDown, List<DataGridViewControlData> controlDataList)
        {
            // True makes PasteCopyBuffer append each pasted row through Add; false makes it Insert
            // at RowCount - 1 instead. It is protected, so only a subclass can change it.
            isAddFlag = true;
            this.target = target;
            this.controlDataList = controlDataList;

            deleteBuffer = new List<int>();

            // The copy and paste keys work only when IsKeyDown is true; otherwise copyBuffer stays
            // null and PasteCopyBuffer has nothing to paste.
            if (IsKeyDown)
            {
                this.target.KeyDown += target_KeyDown;
            }
        }

        /// <summary>
        /// デストラクタ
        /// </summary>
        ~DataGridViewControl()
        {
            // Runs even when the handler was never attached; removing a handler that was not added
            // leaves the event unchanged.
            target.KeyDown -= target_KeyDown;
        }

        /// <summary>
        /// グリッドビューの行全てのデータを返すメソッドです。
        /// </summary>
        /// <returns></returns>
        public List<DataGridViewData[]> getDataGridViewDatas()
        {
            try
            {
                List<DataGridViewData[]> recordDatas = new List<DataGridViewData[]>();
                // RowCount includes the new-row placeholder when the grid shows one, so that row's
                // cells are returned as well.
                for (int i = 0, ic = target.RowCount; i < ic; i++)
                {
                    DataGridViewData[] rowDatas = getDataGridViewData(i);
                    recordDatas.Add(rowDatas);
                }
                return recordDatas;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// グリッドビューへ行のアイテムを返すメソッドです。
        /// </summary>
        /// <param name="rowIndex"></param>
        /// <returns></returns>
        public DataGridViewData[] getDataGridViewData(int rowIndex)
        {
            try
            {
                // An index at or past RowCount yields null instead of an exception, but a negative
                // index still reaches Rows[] and throws.
                if (rowIndex >= target.RowCount)
                {
                    return null;
                }
                DataGridViewRow row = target.Rows[rowIndex];
                DataGridViewData[] datas = new DataGridViewData[target.ColumnCount];
                int colIndex = 0;
                foreach (DataGridViewCell cell in target.Rows[rowIndex].Cells)
                {
                    // colIndex advances in step with the foreach, so this reads the same cell that
                    // the loop variable holds.
                    object cellItem = target.Rows[rowIndex].Cells[colIndex].Value;
                    DataGridViewData dgrData = null;

                    if (cell is DataGridViewComboBoxCell)
                    {
                        DataGridViewComboBoxCell comboboxCell = (DataGridViewComboBoxCell)cell;
                        // The cell's DataSource must be a DataTable or null; cells filled through
                        // Items leave it null and take the else branch below.
                        DataTable controlDt = (DataTable)comboboxCell.DataSource;
                        string cellItemToString = null; 
                        
                        if (cellItem == null)
                        {
                            cellItemToString = string.Empty;
                        }else
                        {
                             cellItemToString = cellItem.ToString();
                        }

                        // Column 0 of the table holds values and column 1 holds display text,
                        // compared as strings. Example: rows ("10","A") and ("20","B") with a cell
                        // value of 20 give DataGridViewData("20","B").
                        if (controlDt != null)
                        {
                            foreach (DataRow controlDr in controlDt.Rows)
                            {
                                if (controlDr[0].ToString().Equals(cellItemToString.ToString()))
                                {
                                    dgrData = new DataGridViewData(cellItemToString.ToString(), controlDr[1].ToString());
                                    break;
                                }
                            }
                        }
                        else
                        {
                            // An item-list cell has no table to resolve against, so only its text
                            // is carried, with a null first part.
                            dgrData = new DataGridViewData(null, cellItemToString);
                        }
                        
                        // When the table has no row matching the value, both parts become empty,
                        // so an unmatched value reads back as blank.
                        if (dgrData == null)
                        {
                            dgrData = new DataGridViewData(string.Empty, string.Empty);
                        }
                    }
                    else
                    {
                        String itemToString = null;
                        if(cellItem == null)
                        {
                            itemToString = string.Empty;
                        }else
                        {
                            itemToString = cellItem.ToString();
                        }
                        // Non-combobox cells carry only their text, and a null value becomes an
                        // empty string.
                        dgrData = new DataGridViewData(null, itemToString);
                    }
                    datas[colIndex] = dgrData;
                    colIndex++;
                }
                return datas;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// 列情報の再取得メソッドです。
        /// </summary>
        /// <param name="colIndex"></param>
        /// <param name="dt"></param>
        public bool RenewalComboBoxColumn(int colIndex, DataTable dt)
        {
            try
            {
                DataGridViewColumnCollection cols = target.Columns;

                // Rejects a column index past the end or a null table; a negative index passes
                // here but matches no column, so the method returns false.
                if (colIndex >= cols.Count || dt == null){ return false; }

                foreach (DataGridViewColumn col in cols)
                {
                    if (col is DataGridViewComboBoxColumn && col.Index == colIndex)
                    {
                        DataGridViewComboBoxColumn combobox = (DataGridViewComboBoxColumn)col;

                        // A one-column table appends its values to the column's Items without
                        // clearing them first, so the items already there are kept.
                        if (dt.Columns.Count == 1)
                        {
                            for(int i = 0; i < dt.Rows.Count; i++)
                            {
                                DataRow rows = dt.Rows[i];
                                combobox.Items.Add(rows.ItemArray[0]);
                            }
                        }
                        else
                        {
                            // With two or more columns the column binds to the table, using column
                            // 0 as the value and column 1 as the display text.
                            if (dt.Columns.Count >= 1) { combobox.ValueMember = dt.Columns[0].ToString(); }
                            if (dt.Columns.Count >= 2) { combobox.DisplayMember = dt.Columns[1].ToString(); }
                            combobox.DataSource = dt;
                        }

                        return true;
                    }
                }
            }
            catch (Exception e)
            {
                throw e;
            }

            // Reached when no combobox column has that index.
            return false;
        }

        /// <summary>
        /// セルを自動で取得してコンボボックスの更新をかけるメソッドです。
        /// </summary>
        /// <param name="rowIndex"></param>
        /// <param name="colIndex"></param>
        public bool SetComboBoxCellAuto(int rowIndex, int colIndex)
        {
            try
            {
                DataGridViewColumnCollection cols = target.Columns;

                // Only the column index is range-checked; a bad rowIndex throws from Rows[].
                if (colIndex >= cols.Count){ return false; }

                DataGridViewCell cell = target.Rows[rowIndex].Cells[colIndex];

                if (cell != null && cell is DataGridViewComboBoxCell)
                {
                    // The first control entry with a matching colIndex decides the list; any later
                    // duplicates are ignored.
                    foreach (DataGridViewControlData data in controlDataList)
                    {
                        if (data.colIndex == colIndex)
                        {
                            DataTable controlDt = null;

                            if (data.dt != null)
                            {
                                // Copy gives this cell its own table, so rows added to it later,
                                // as in SetDataForRow, don't reach the shared entry or other
                                // cells.
                                controlDt = data.dt.Copy();
                            }

                            // A null table, from an entry without dt, makes RenewalComboBoxCell
                            // return false and leaves the cell unchanged.
                            bool ret = RenewalComboBoxCell(rowIndex, colIndex, controlDt);

                            return ret;
                        }
                    }
                }
                
                return false;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// コンボボックスセルに取得したデータを格納するメソッドです。
        /// </summary>
        /// <param name="rowIndex"></param>
        /// <param name="colIndex"></param>
        /// <param name="dt"></param>
        public bool RenewalComboBoxCell(int rowIndex,int colIndex,DataTable dt)
        {
            try
            {
                DataGridViewColumnCollection cols = target.Columns;

                // A null table returns false before the cell is touched, which is how callers with
                // no list for a column end up doing nothing.
                if (colIndex >= cols.Count || dt == null){ return false; }

                DataGridViewCell cell = target.Rows[rowIndex].Cells[colIndex];

                if(cell != null && cell is DataGridViewComboBoxCell)
                {
                    DataGridViewComboBoxCell combobox = (DataGridViewComboBoxCell)cell;

                    // A one-column table replaces the cell's Items with its first-column values.
                    // Wider tables bind through DataSource, with column 0 as the value and column
                    // 1 as the display text.
                    if (dt.Columns.Count == 1) {

                        combobox.Items.Clear();

                        for(int i = 0; i < dt.Rows.Count; i++)
                        {
                            DataRow rows = dt.Rows[i];
                            combobox.Items.Add(rows.ItemArray[0]);
                        }
                    }
                    else
                    {
                        combobox.DataSource = dt;
                        if (dt.Columns.Count >= 1) { combobox.ValueMember = dt.Columns[0].ToString(); }
                        if (dt.Columns.Count >= 2) { combobox.DisplayMember = dt.Columns[1].ToString(); }
                    }
                    return true;
                }

                return false;               
            }
            catch (Exception e)
            {
                System.Windows.Forms.MessageBox.Show(e.Message);
                return true;
            }
        }

        /// <summary>
        /// コンボボックスセルの選択要素を削除するメソッドです。
        /// </summary>
        /// <param name="rowIndex"></param>
        /// <param name="colIndex"></param>
        public bool DeleteComboBoxCell(int rowIndex, int colIndex)
        {
            try
            {
                DataGridViewColumnCollection cols = target.Columns;

                if (colIndex >= cols.Count){ return false; }

                DataGridViewCell cell = target.Rows[rowIndex].Cells[colIndex];

                if (cell is DataGridViewComboBoxCell && cell != null)
                {
                    DataGridViewComboBoxCell combobox = (DataGridViewComboBoxCell)cell;
                    // Only a DataTable or a null DataSource is expected; a null one means the cell
                    // uses Items.
                    DataTable dt = (DataTable)combobox.DataSource;

                    if (dt == null){
                        combobox.Items.Clear();     
                    }
                    else
                    {
                        // A bound cell is emptied by binding it to a new table with no rows, so it
                        // stays in bound mode rather than switching to Items.
                        DataTable clearDt = new DataTable();
                        combobox.DataSource = clearDt;     
                    }
                    return true;
                }
                return false;
            }
            catch (Exception e)
            {
                throw e;
            }   
        }

        /// <summary>
        /// 全行削除するメソッドです。
        /// </summary>
        public virtual void DeleteRowAll()
        {
            try
            {
                // NewRowIndex is -1 when no placeholder row is shown. The placeholder can't be
                // removed, so it is left out of the count. Example: 5 rows including the
                // placeholder removes index 0 four times.
                int rowCount = target.NewRowIndex >= 0 ? target.Rows.Count - 1 : target.Rows.Count;
                for (int i = 0; i < rowCount; i++)
                {
                    target.Rows.RemoveAt(0);
                }

                // Clearing the grid also resets the delete selection buffer, just as
                // FormatDeleteBuffer does.
                deleteBuffer = new List<int>();
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// 削除選択バッファを初期化するメソッドです。
        /// </summary>
        public void FormatDeleteBuffer()
        {
            try
            {
                deleteBuffer = new List<int>();
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// データグリッドビューコントロールの全行の選択を変更するメソッドです。
        /// </summary>
        /// <param name="IsSelected"></param>
        public void Selecteds(bool IsSelected)
        {
            try
            {
                // Rows.Count includes any placeholder row, so it is selected or deselected too.
                for (int i = 0, ic = target.Rows.Count; i < ic; i++)
                {
                    Selected(IsSelected, i);
                }
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// データグリッドビューコントロールの行の選択を変更するメソッドです。
        /// </summary>
        /// <param name="IsSelected"></param>
        /// <param name="rowIndex"></param>
        public void Selected(bool IsSelected, int rowIndex)
        {
            try
            {
                target.Rows[rowIndex].Selected = IsSelected;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// アイテムをDataGridViewの末尾に挿入するメソッドです。
        /// </summary>
        /// <param name="addData"></param>
        /// <returns></returns>
        public virtual int Add(object[] addData)
        {
            try
            {
                // Null or too many values returns -1. Fewer values than columns is accepted, and
                // the trailing cells stay empty.
                if (addData == null) { return -1; }

                int length = addData.Length;

                if (length > target.Columns.Count){ return -1; }

                // Rows.Add() appends an empty row, placed ahead of any placeholder, and returns
                // its index, which SetDataForRow then fills.
                int rowIndex = target.Rows.Add();
                SetDataForRow(rowIndex, addData);

                // Returns the row count after adding, not the new row's index. Example: 3 data
                // rows plus the placeholder puts the new row at index 3 and returns 5.
                return target.Rows.Count;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// DataGridViewの指定した行位置にアイテムを挿入するメソッドです。
        /// </summary>
        /// <param name="rowIndex"></param>
        /// <param name="addData"></param>
        /// <returns></returns>
        public int Insert(int rowIndex, object[] addData)
        {
            try
            {
                if (addData == null) { return -1; }

                int length = addData.Length;

                if (length > target.Columns.Count){ return -1; }

                // An empty row goes in at rowIndex, and the rows from there on shift down by one
                // before being filled.
                target.Rows.Insert(rowIndex, new object[] { });
                SetDataForRow(rowIndex, addData);

                // Returns Rows.Count - 1 whatever rowIndex was given.
                return target.Rows.Count - 1;
            }
            catch (Exception e)
            {
                // Any failure, such as an out-of-range rowIndex, is shown in a message box, and -1
                // is returned instead of throwing.
                System.Windows.Forms.MessageBox.Show(e.Message);
            }

            return -1;
        }

        /// <summary>
        /// コールのコンボボックスセルにデータを挿入するメソッドです。
        /// </summary>
        public virtual void SetDataTable(int rowIndex)
        {
            try
            {
                // Each control entry is applied to the row in list order, one column per entry.
                foreach (DataGridViewControlData data in controlDataList)
                {
                    SetDataTableClone(data, rowIndex);
                }
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// クローンをセットするメソッドです。
        /// </summary>
        /// <param name="ControlData"></param>
        /// <param name="rowIdx"></param>
        private void SetDataTableClone(DataGridViewControlData ControlData, int rowIdx)
        {
            try
            {
                // Only entries flagged Isindispensable get their list put on a new row; the others
                // are skipped.
                if (!ControlData.Isindispensable) { return; }

                DataTable controlDt = null;

                if (ControlData.dt != null)
                {
                    // Each cell receives its own copy of the shared table.
                    controlDt = ControlData.dt.Copy();
                }

                RenewalComboBoxCell(rowIdx, ControlData.colIndex, controlDt);

            }
            catch (Exception e)
            {
                throw e;
            }
        }


        /// <summary>
        /// addDataが指定された行へアイテムをセットするメソッドです。
        /// </summary>
        /// <param name="rowIndex"></param>
        /// <param name="addData"></param>
        public void WSetDataForRow(int rowIndex, object[] addData)
        {
            // Public entry to the private SetDataForRow, so a caller gets the same combobox list
            // handling and row selection as Add.
            SetDataForRow(rowIndex, addData);
        }

        /// <summary>
        /// addDataが指定された行へアイテムをセットするメソッドです。
        /// </summary>
        /// <param name="rowIndex"></param>
        /// <param name="addData"></param>
        public void setRowData(int rowIndex, object[] addData)
        {
            try
            {
                //取り込みデータをセルへ格納
                for (int colmnIndex = 0; colmnIndex < addData.Length; colmnIndex++)
                {
                    // Values are written directly with no combobox list work, so a combobox value
                    // must already be among that cell's choices.
                    target.Rows[rowIndex].Cells[colmnIndex].Value = addData[colmnIndex];
                }
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// addDataが指定された行へアイテムをセットするメソッドです。
        /// </summary>
        /// <param name="rowIndex"></param>
        /// <param name="addData"></param>
        private void SetDataForRow(int rowIndex, object[] addData)
        {
            try
            {
                foreach (DataGridViewControlData controlData in controlDataList)
                {
                    // An entry is skipped when its column has no value (out of range or null)
                    // unless it is Isindispensable; indispensable entries always get a list.
                    if ((controlData.colIndex >= addData.Length || addData[controlData.colIndex] == null) && !controlData.Isindispensable) { continue; }

                    DataTable controlDt = null;
                    
                    if (controlData.dt != null)
                    {
                        controlDt = controlData.dt.Copy();
                    }

                    // val is null only when the column lies beyond addData, which happens here
                    // only for indispensable entries.
                    Object val = controlData.colIndex < addData.Length ? addData[controlData.colIndex] : null;

                    bool isReg = false;

                    if (val != null && controlDt != null)
                    {
                        foreach (DataRow controlDr in controlDt.Rows)
                        {
                            // object.Equals needs matching types, so a boxed int 3 doesn't match a
                            // long 3 or the string "3" in column 0.
                            if (controlDr.ItemArray[0].Equals(val))
                            {
                                isReg = true;
                                break;
                            }
                        }
                    }

                    // A missing value is added as a new row with only column 0 set, so the value
                    // assigned below is one of the cell's choices. Example: table rows (1,"A") and
                    // (2,"B") with val 3 gain a third row (3, empty). A null val also adds a row.
                    if (!isReg && controlDt != null)
                    {
                        controlDt.Rows.Add(new Object[] { val });
                    }

                    // The per-cell list is set before any value is written; a null table makes
                    // this call do nothing.
                    RenewalComboBoxCell(rowIndex, controlData.colIndex, controlDt);

                }

                //取り込みデータをセルへ格納
                for (int colmnIndex = 0; colmnIndex < addData.Length; colmnIndex++)
                {
                    // Values are written after all combobox lists are in place, so each assigned
                    // value is already in its cell's choices.
                    target.Rows[rowIndex].Cells[colmnIndex].Value = addData[colmnIndex];
                }

                //行の選択
                target.Rows[rowIndex].Selected = true;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// DataGridViewコントロールにコピー情報を挿入するメソッドです。
        /// </summary>
        /// <returns></returns>
        bool PasteCopyBuffer()
        {
            try
            {
                // Returns false when no Ctrl+C has happened yet.
                if (copyBuffer == null) { return false; }

                var Columns = target.Columns;
                var count = copyBuffer.Count;

                // Selection is cleared first, so afterwards only the pasted rows, each selected by
                // SetDataForRow, stay selected.
                target.ClearSelection();
                foreach (object[] addDatas in copyBuffer)
                {
                    if (isAddFlag)
                    {
                        Add(addDatas);
                    }else
                    {
                        // With a placeholder shown, RowCount - 1 is its index, so each pasted row
                        // goes directly above it, in buffer order.
                        Insert(target.RowCount - 1, addDatas);
                    }
                }

                return true;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// 指定した行番号の行の全データ(列数分)を返すメソッドです。
        /// </summary>
        /// <param name="selectRow"></param>
        /// <returns></returns>
        protected object[] GetData(int selectRow)
        {
            try
            {
                // Raw cell values are returned with no combobox lookup, one per column; a bad
                // selectRow throws.
                int count = target.ColumnCount;
                object[] data = new object[count];
                for (int i = 0; i < count; i++)
                {
                    data[i] = target.Rows[selectRow].Cells[i].Value;
                }
                return data;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// 全ての行のデータを返すメソッドです。
        /// </summary>
        /// <returns></returns>
        protected List<object[]> GetDatas()
        {
            try
            {
                List<object[]> datas = new List<object[]>();

                int count = target.ColumnCount;
                // RowCount includes any placeholder row, so its values appear as the last array.
                for (int i = 0, ic = target.RowCount; i < ic; i++)
                {
                    object[] data = new object[count];

                    for (int i2 = 0; i2 < count; i2++)
                    {
                        data[i2] = target.Rows[i].Cells[i2].Value;
                    }

                    datas.Add(data);
                }
                return datas;
            }
            catch (Exception e)
            {
                throw e;
            }
        }


        /// <summary>
        /// テスト用
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void target_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            string.Format("Col:{0} Row:{1} のセル内容が変更された", e.ColumnIndex, e.RowIndex);

        }

        /// <summary>
        /// キー押下イベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        protected void target_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                // [Ctrl + c]
                if (e.KeyCode == Keys.C && (e.Modifiers & Keys.Control) == Keys.Control)
                {
                    // Each Ctrl+C replaces both buffers, so only the latest copy can be pasted.
                    copyBuffer = new List<object[]>();
                    copyRowsIndex = new List<int>();

                    // SelectedRows is walked from its last entry to its first, and that order
                    // becomes the paste order.
                    for (int i = target.SelectedRows.Count - 1; i > -1; i--)
                    {
                        DataGridViewRow row = target.SelectedRows[i];
                        object[] data = new object[target.Columns.Count];

                        // Every selected row's index is recorded, including rows the null check
                        // below leaves out of copyBuffer.
                        copyRowsIndex.Add(row.Index);

                        for (int i2 = 0; i2 < target.Columns.Count; i2++)
                        {
                            data[i2] = row.Cells[i2].Value;
                        }

                        // Rows with an empty first cell, such as the placeholder row, are not
                        // copied.
                        if (data[0] != null)
                        {
                            copyBuffer.Add(data);
                        }
                    }

                }
                // [Ctrl + v]
                else if (e.KeyCode == Keys.V && (e.Modifiers & Keys.Control) == Keys.Control && copyBuffer != null)
                {
                    // Paste runs only when a buffer exists; the Modifiers mask also lets
                    // Ctrl+Shift+V through.
                    PasteCopyBuffer();
                }
            }
            catch (Exception e2)
            {
                // Errors from copying or pasting are shown in a message box rather than thrown out
                // of the key event.
                System.Windows.Forms.MessageBox.Show(e2.Message);
            }
        }

        /// <summary>
        /// DataGridViewの指定した列に対してコントロールデータリストをセットするメソッドです。
        /// </summary>
        /// <param name="target"></param>
        public bool SetControlDataListForCols(DataGridViewControlData target)
        {
            try
            {
                // A null entry is rejected; otherwise the entry's colIndex is used directly as a
                // cell index below.
                if (target == null || target.colIndex > this.target.ColumnCount){ return false; }

                int colIndex = target.colIndex;

                // The first entry with the same colIndex is replaced. When none matches, the list
                // is left as it was, but the new entry is still applied to the rows below.
                for (int i = 0; i < controlDataList.Count; i++)
                {
                    DataGridViewControlData col = controlDataList[i];

                    if (col.colIndex == colIndex)
                    {
                        controlDataList[i] = target;
                        break;
                    }
                }

                for (int i = 0; i < this.target.Rows.Count; i++)
                {
                    DataGridViewRow row = this.target.Rows[i];

                    // Each row's cell, the placeholder included, is blanked before the new list
                    // goes on, since the old value may not exist in it.
                    row.Cells[colIndex].Value = string.Empty;

                    // The new list reaches the cells only when the entry is Isindispensable;
                    // otherwise the cells are just cleared.
                    SetDataTableClone(target, i);
                }

                return true;
            }
            catch (Exception e)
            {
                throw e;
            }
        }
    }
}
