/*
 * A grid text cell that edits through DataGridViewMaskedTextBoxEditingControl. When editing
 * starts, it copies the cell's value as text into that control. If the owning column is a
 * DataGridViewMaskedTextBoxColumn, it also sets the control's Mask to the column's Mask.
 */
using System;
using System.Windows.Forms;

namespace CommonProcessLib.CustomControl.DataGridViewMaskedTextBox {
  public class DataGridViewMaskedTextBoxCell:DataGridViewTextBoxCell {

    public DataGridViewMaskedTextBoxCell()
      : base() {
    }

    public override void InitializeEditingControl(int rowIndex, object initialFormattedValue, DataGridViewCellStyle dataGridViewCellStyle) {
      base.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle);

      // The grid builds EditingControl from EditType. The as-cast yields null for any other
      // editor, and then the text and mask setup is skipped.
      DataGridViewMaskedTextBoxEditingControl control = this.DataGridView.EditingControl as DataGridViewMaskedTextBoxEditingControl;

      if (control != null) {
        // A null Value shows as an empty box rather than failing on ToString.
        control.Text = (this.Value != null) ? this.Value.ToString() : "";

        DataGridViewMaskedTextBoxColumn col = this.OwningColumn as DataGridViewMaskedTextBoxColumn;
        if (col != null) {
          control.Mask = col.Mask;
        }
      }
    }

    // プロパティ。編集コントロールを指定する。
    public override Type EditType {
      get {
        return typeof(DataGridViewMaskedTextBoxEditingControl);
      }
    }

    // プロパティ。セルの値型を指定する。
    public override Type ValueType {
      get {
        // With object as the value type, the cell can hold any value. The editor only ever
        // receives its ToString() text.
        return typeof(object);
      }
    }

    // 新しい行のデフォルト値を指定する。
    public override object DefaultNewRowValue {
      get {
        return base.DefaultNewRowValue;
      }
    }

  }
}
