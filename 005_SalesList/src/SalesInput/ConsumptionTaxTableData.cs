/*
 * Holds three decimal tax values and derives tax amounts from a price by plain multiplication,
 * returning them as Double.
 */
using System;
using CommonClassLib.Types;
using CommonControlsLib.Controls;
using System.Windows.Forms;

using CommonClassLib;
using CommonProcessLib.Process;
using CommonClassLib.Accessor;
using CommonProcessLib.Types;
using SalesInput;

namespace SalesInput
{
    /// <summary>
    /// 消費税データを扱うデータ構造体
    /// </summary>
    public class ConsumptionTaxTableData
    {
        /// <summary>消費税</summary>
        public Decimal 消費税;
        /// <summary>税率</summary>
        public Decimal 税率;
        /// <summary>税</summary>
        public Decimal 税;

        /// <summary>
        /// デフォルトコンストラクタ
        /// </summary>
        public ConsumptionTaxTableData()
        {
            Clear();
        }

        /// <summary>
        /// 初期化処理
        /// </summary>
        public void Clear()
        {
            消費税 = 0.0M;
            税率 = 0.0M;
            税 = 0.0M;
        }


        /// <summary>
        /// ディープコピー作成処理
        /// </summary>
        /// <returns>ディープコピーしたConsumptionTaxTableData</returns>
        public ConsumptionTaxTableData deepCopy()
        {
            // All fields are decimal value types, so the copy shares nothing with the source and
            // can be changed independently.
            ConsumptionTaxTableData copyData = new ConsumptionTaxTableData();
            copyData.消費税 = this.消費税;
            copyData.税率 = this.税率;
            copyData.税 = this.税;
            return copyData;
        }

        /// <summary>
        /// 外税額取得処理
        /// </summary>
        /// <param name="UnitPrice">単価</param>
        /// <returns>外税額</returns>
        public Double getAmountTax(Double UnitPrice)
        {
            Double amountTax = 0;
            // Multiplies the price by 税率 after converting it to Double, with no rounding. For
            // example, 税率 0.1 and a price of 1000 give 100.
            amountTax = (UnitPrice * (Double)this.税率);
            return amountTax;
        }

        /// <summary>
        /// 内税額取得処理
        /// </summary>
        /// <param name="UnitPrice">単価</param>
        /// <returns>内税額</returns>
        public Double getAmountTaxIncluded(Double UnitPrice)
        {
            Double amountTaxIncluded = 0;
            // Same calculation, but with 消費税 as the factor instead of 税率. For example, 消費税 0.08
            // and a price of 500 give 40, and the Double result is never rounded.
            amountTaxIncluded = (UnitPrice * (Double)this.消費税);
            return amountTaxIncluded;
        }
    }
}
