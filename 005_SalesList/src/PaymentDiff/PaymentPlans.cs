/*
 * Holds one billed amount, billing date, planned payment date and customer name; clear resets them
 * to zero, the current time and empty.
 */
using System;

namespace PaymentDiff
{
    /// <summary>
    /// 入金情報クラス
    /// </summary>
    public class PaymentPlans
    {
        public decimal 請求金額;
        public System.DateTime 請求日;
        public System.DateTime 入金予定日;
        public string 得意先名;

        public PaymentPlans()
        {
            this.clear();
        }

        public void clear()
        {
            this.請求金額 = new decimal(0);
            this.請求日 = DateTime.Now;
            this.入金予定日 = DateTime.Now;
            this.得意先名 = string.Empty;
        }
    }
}
