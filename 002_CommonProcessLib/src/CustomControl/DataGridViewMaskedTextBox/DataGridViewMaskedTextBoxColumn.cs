/*
 * Defines a grid column whose cells must be DataGridViewMaskedTextBoxCell, and which carries an
 * input mask string that starts empty.
 */
using System;
using System.Windows.Forms;

namespace CommonProcessLib.CustomControl.DataGridViewMaskedTextBox
{
    public class DataGridViewMaskedTextBoxColumn : DataGridViewColumn
    {
		private string maskValue = "";			// 入力マスク

        // コンストラクタ
        public DataGridViewMaskedTextBoxColumn() : base(new DataGridViewMaskedTextBoxCell())
        {

        }

		
		//
		// 入力マスクプロパティ
		//
		public string Mask
		{
			get {return maskValue;}
			set {maskValue = value;}
		}
	

        //
        // コピー
        //
        public override object Clone()
        {
            // base.Clone copies only the base column's properties, so Mask must be copied onto the
            // clone here or the clone would start with an empty mask.
            DataGridViewMaskedTextBoxColumn column = (DataGridViewMaskedTextBoxColumn)base.Clone();
            column.Mask = Mask;
            return column;
        }

        //
        // カラムを作ることが出来るのは DataGridViewMaskedTextBoxCell だけです。
        //
        public override DataGridViewCell CellTemplate
        {
            get
            {
                return base.CellTemplate;
            }
            set
            {
                // Ensure that the cell used for the template is a DataGridViewMaskedTextBoxCell.
                if (!(value is DataGridViewMaskedTextBoxCell))
                {
                    // A null value also fails the type test, so null throws here too.
                    throw new InvalidCastException("DataGridViewMaskedTextBoxCellオブジェクトを指定してください。");
                }
                base.CellTemplate = value;
            }
        }
    }
}
