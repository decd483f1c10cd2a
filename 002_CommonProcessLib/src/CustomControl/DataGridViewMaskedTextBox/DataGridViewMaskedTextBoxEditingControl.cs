/*
 * A MaskedTextBox that a DataGridView hosts as a cell's editor. The grid supplies the owning grid,
 * the row index and the cell style through the interface members. While editing, every text change
 * sets valueChanged and tells the grid that the current cell is dirty. The formatted value read
 * back is simply the text.
 */
using System;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;

namespace CommonProcessLib.CustomControl.DataGridViewMaskedTextBox
{
    // DataGridViewColumnで使用するEditingControlの実装
	public class DataGridViewMaskedTextBoxEditingControl : MaskedTextBox, IDataGridViewEditingControl
    {
        private DataGridView dataGridView;
        private int rowIndex;
        private bool valueChanged;

        //
        //	コンストラクタ
        //
        public DataGridViewMaskedTextBoxEditingControl()
        {
			TabStop = false;

        }

        //
        //	編集コントロールの書式設定された値
        //
        public object GetEditingControlFormattedValue(DataGridViewDataErrorContexts context)
        {
            // The context is ignored, so every context gets the current text.
            return Text;
        }
        public object EditingControlFormattedValue
        {
            get
            {
                return GetEditingControlFormattedValue(DataGridViewDataErrorContexts.Formatting);
            }
            set
            {
                // The value must be a string or null; any other type throws InvalidCastException.
                Text = (string)value;
            }
        }

        //
        //	編集コントロールに設定されたスタイルを適用
        //
        public void ApplyCellStyleToEditingControl(DataGridViewCellStyle dataGridViewCellStyle)
        {
            // スタイルをテキストボックスに反映する
            Font = dataGridViewCellStyle.Font;
            ForeColor = dataGridViewCellStyle.ForeColor;
            BackColor = dataGridViewCellStyle.BackColor;

            // 配置を反映する
            switch(dataGridViewCellStyle.Alignment)
            {
                // Only the horizontal part of the alignment matters: MiddleRight and BottomRight
                // both give Right, and left alignments and NotSet fall through to Left.
                case DataGridViewContentAlignment.TopCenter:
                case DataGridViewContentAlignment.MiddleCenter:
                case DataGridViewContentAlignment.BottomCenter:
                    TextAlign = HorizontalAlignment.Center;
                    break;

                case DataGridViewContentAlignment.TopRight:
                case DataGridViewContentAlignment.MiddleRight:
                case DataGridViewContentAlignment.BottomRight:
                    TextAlign = HorizontalAlignment.Right;
                    break;

                default:
                    TextAlign = HorizontalAlignment.Left;
                    break;
            }
        }

		
        //
        // 入っているDataGridView
        //
        public DataGridView EditingControlDataGridView
        {
            get
            {
                return dataGridView;
            }
            set
            {
                dataGridView = value;
            }
        }

        //
        // 入っている行
        //
        public int EditingControlRowIndex
        {
            get
            {
                return rowIndex;
            }
            set
            {
                rowIndex = value;
            }
        }

        //
        // EditingControlの値の変更
        //
        public bool EditingControlValueChanged
        {
            get
            {
                return valueChanged;
            }
            set
            {
                valueChanged = value;
            }
        }

        //
        // キー入力
        //
        public bool EditingControlWantsInputKey(Keys keyData, bool dataGridViewWantsInputKey)
        {
            // Modifier bits are masked off, so Shift+Left is kept as well. Only End, Home, Left
            // and Right stay with the editor; every other key goes to the grid, whatever
            // dataGridViewWantsInputKey says.
            switch (keyData & Keys.KeyCode)
            {
                case Keys.End:
                case Keys.Home:
                case Keys.Left:
                case Keys.Right:
                    return true;
                default:
                    return false;
            }
        }

        //
        // マウスのカーソルの形
        //
        public Cursor EditingPanelCursor
        {
            get { return base.Cursor; }
        }

        //
        // 編集コントロール呼び出し
        //
        public void PrepareEditingControlForEdit(bool selectAll)
        {
            // When selectAll is false, the caret is placed at the end of the text instead.
            if (selectAll)
            {
                SelectAll();
            }
            else
            {
                SelectionStart = TextLength;
            }
        }

        //
        // 位置の再指定
        //
        public bool RepositionEditingControlOnValueChange
        {
            // The grid does not move or resize the editor when the value changes.
            get { return false; }
        }

        //
        // テキスト変更イベント
        // 
        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            
            // テキストが変更されたことを表示
            valueChanged = true;
            // Relies on EditingControlDataGridView being set before any text change. The dirty
            // notice lets the grid know the cell holds an uncommitted edit.
            dataGridView.NotifyCurrentCellDirty(true);
        }
    }
}
