/*
 * Holds one row of values for the invoice list as public fields, with no logic beyond resetting
 * them. The constructor calls Clear, so every new instance starts from the same defaults as a
 * cleared one.
 */
using System;

namespace SalesList
{
    /// <summary>
    /// 請求書一覧で使用します。
    /// </summary>
    public class InvoicesListManagement
    {
        /// <summary>請求日付</summary>
        public DateTime BillingDate;
        /// <summary>請求先名</summary>
        public string Billing;
        /// <summary>顧客名</summary>
        public string Customer;
        /// <summary>請求金額</summary>
        public long Amount;
        /// <summary>外税の合計</summary>
        public double AmountForTax;
        /// <summary>担当</summary>
        public string Sales;
        /// <summary>回収区分</summary>
        public string RecoveryType;
        /// <summary>回収日付</summary>
        public DateTime PaymentDate;
        /// <summary>通過区分</summary>
        public int CurrencyFlag;
        /// <summary>通過に変更があったときのレート</summary>
        public double? ExchangeRate;
        /// <summary>請求先CD</summary>
        public string BillingCode;
        /// <summary>課税法</summary>
        public string taxationMethod;

        /// <summary>消費税区分　1:課税、0:非課税</summary>
        public int taxCategory;

        /// <summary>
        /// 納品日 入金予定日Debug用に追加
        /// </summary>
        public DateTime DeliveryDate;

        public InvoicesListManagement()
        {
            Clear();
        }

        /// <summary>
        /// Resets every field: strings become empty, numbers zero, dates the current local time,
        /// and the exchange rate null. The tax category 0 means non-taxable according to the
        /// field's own comment.
        /// </summary>
        public void Clear()
        {
            //消費税区分
            taxCategory = 0;

            BillingDate = DateTime.Now;
            Billing = string.Empty;
            Customer = string.Empty;
            Amount = 0;
            Sales = string.Empty;
            RecoveryType = string.Empty;
            PaymentDate = DateTime.Now;
            CurrencyFlag = 0;
            ExchangeRate = null;
            BillingCode = string.Empty;
            AmountForTax = 0;
            taxationMethod = string.Empty;
            DeliveryDate = DateTime.Now;
        }
    }
}
