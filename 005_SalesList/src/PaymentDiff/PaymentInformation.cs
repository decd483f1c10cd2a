using System;

namespace PaymentDiff
{
    /// <summary>
    /// 入金金額突合せの各詳細の情報クラス
    /// </summary>
    public class PaymentInformation
    {
        // 入金日
        public DateTime 入金日;
        // 入金金額
        public Decimal 入金金額;
        // 備考
        public string 備考;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PaymentInformation()
        {
            this.clear();
        }

        /// <summary>
        /// クリア
        /// </summary>
        public void clear()
        {
            // Defaults are the current time, a zero amount and empty remarks, so a fresh entry
            // holds no nulls.
            this.入金日 = DateTime.Now; 
            this.入金金額 = 0;
            this.備考 = string.Empty;
        }
    }
}
