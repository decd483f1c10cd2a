/*
 * Holds one customer's billing and deposit totals for the receivables output. Clear zeroes the
 * amounts and nulls the dates, and get売掛残 derives the balance from the two amounts.
 */
using System;

namespace SellTakesResidual
{
    public class SellTakesResidualData
    {
        #region フィールド

        public int 請求先no;
        public string 請求先名;
        public DateTime? 請求日;
        public DateTime? 入金日;
        public decimal 請求金額;
        public decimal 入金金額;

        #endregion

        #region コンストラクタ

        /// <summary>
        /// 指定しない場合
        /// </summary>
        public SellTakesResidualData()
        {
            this.Clear();
        }

        #endregion

        public void Clear()
        {
            this.請求先no = 0;
            this.請求先名 = string.Empty;
            this.請求日 = null;
            this.入金日 = null;
            this.請求金額 = 0.0m;
            this.入金金額 = 0.0m;
        }

        /// <summary>
        /// 売掛残を取得
        /// </summary>
        public decimal get売掛残()
        {
            // Derived on each call rather than stored; for example, 請求金額 150000 minus 入金金額 100000
            // gives 50000, and a negative result means more was deposited than billed.
            decimal 売掛残 = this.請求金額 - this.入金金額;
            return 売掛残;
        }
    }
}
