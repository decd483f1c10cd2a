/*
 * Plain data holder for one sales-list detail row: numbers identifying the row, customer and
 * billing names and codes, quantity, unit prices with and without tax and in foreign currency,
 * flags and dates. Clear gives every field a defined starting value, and DeepCopy builds an
 * independent copy field by field. SalesListDatas keeps lists of these rows and computes totals
 * from Quantity, the price fields, Fraction, ValidFlag and ClaimNo.
 */
using System;

namespace SalesList
{
    /// <summary>
    /// 売上リスト1行分のデータ格納用クラス
    /// </summary>
    public class SalesListData
    {
        /// <summary>請求No.</summary>
        public string ClaimNo;
        /// <summary>納品No.</summary>
        public int DeliveryNo;
        /// <summary>枝番号</summary>
        public int MoreNum;
        /// <summary>見積番号</summary>
        public string EstimatedNum;
        /// <summary>得意先略名</summary>
        public string Customers;
        /// <summary>得意先略名コード</summary>
        public string CustomersCode;
        /// <summary>型式</summary>
        public string ModelName;
        /// <summary>売上日付</summary>
        public string SalesDate;
        /// <summary>支払い手段ﾌﾗｸﾞ</summary>
        public string InputState;
        /// <summary>インボイス</summary>
        public string Invoice;
        /// <summary>数量</summary>
        public int Quantity;
        /// <summary>単位</summary>
        public string Unit;
        /// <summary>単価</summary>
        public double UnitPrice;
        /// <summary>消費税付き単価</summary>
        public double UnitPriceForTax;
        /// <summary>売上金額</summary>
        public int Sales;
        /// <summary>摘要</summary>
        public string Remarks;
        /// <summary>摘要補足</summary>
        public string MoreContent;
        /// <summary>売上先名</summary>
        public string SalesName;
        /// <summary>伝票番号</summary>
        public int SlipNum;
        /// <summary>請求先名</summary>
        public string BillingName;
        /// <summary>請求先名コード</summary>
        public string BillingNameCode;
        /// <summary>端数</summary>
        public int Fraction;
        /// <summary>回収種別</summary>
        public string RecoveryType;
        /// <summary>入金日</summary>
        public DateTime PaymentDate;
        /// <summary>有効フラグ</summary>
        public string ValidFlag;
        /// <summary>外貨単価</summary>
        public double? UnitPriceDol;
        /// <summary>削除フラグ</summary>
        public bool isDelete;
        /// <summary>請求先コード</summary>
        public string BillingCode;
        /// <summary>送信状態</summary>
        public int SendStatus;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public SalesListData()
        {
            // Calling Clear here means no string field starts null; the ValidFlag and ClaimNo
            // comparisons in SalesListDatas call methods on those strings.
            this.Clear();
        }

        /// <summary>
        /// 初期化
        /// </summary>
        public void Clear()
        {
            // Clear can also reuse an existing row; afterwards the row matches a newly constructed
            // one.
            this.ClaimNo = string.Empty;
            this.DeliveryNo = 0;
            this.MoreNum = 0;
            this.EstimatedNum = string.Empty;
            this.Customers = string.Empty;
            this.CustomersCode = string.Empty;
            this.ModelName = string.Empty;
            this.SalesDate = string.Empty;
            this.InputState = string.Empty;
            this.Invoice = string.Empty;
            this.Quantity = 0;
            this.Unit = string.Empty;
            this.Remarks = string.Empty;
            this.MoreContent = string.Empty;
            this.UnitPrice = 0.0;
            this.UnitPriceForTax = 0.0;
            this.Sales = 0;
            this.SlipNum = 0;
            this.BillingName = string.Empty;
            this.BillingNameCode = string.Empty;
            this.RecoveryType = string.Empty;
            // PaymentDate has no empty value, so a cleared row carries the current time rather
            // than a blank date.
            this.PaymentDate = DateTime.Now;
            this.SalesName = string.Empty;
            this.ValidFlag = string.Empty;
            this.Fraction = 0;
            // Null means the row has no foreign-currency price; the SalesListDatas totals then use
            // UnitPrice or UnitPriceForTax for that row.
            this.UnitPriceDol = null;
            this.isDelete = false;
            this.BillingCode = string.Empty;
            this.SendStatus = 0;
        }

        /// <summary>
        /// DeepCopy
        /// </summary>
        /// <returns></returns>
        public SalesListData DeepCopy()
        {
            // All 29 fields are copied. Each one is a value type, a nullable value or an immutable
            // string, so the copy shares no mutable state with the original.
            SalesListData rt = new SalesListData();
            rt.ClaimNo = this.ClaimNo;
            rt.DeliveryNo = this.DeliveryNo;
            rt.MoreNum = this.MoreNum;
            rt.EstimatedNum = this.EstimatedNum;
            rt.Customers = this.Customers;
            rt.ModelName = this.ModelName;
            rt.SalesDate = this.SalesDate;
            rt.InputState = this.InputState;
            rt.Invoice = this.Invoice;
            rt.Quantity = this.Quantity;
            rt.Unit = this.Unit;
            rt.Remarks = this.Remarks;
            rt.MoreContent = this.MoreContent;
            rt.UnitPrice = this.UnitPrice;
            rt.UnitPriceForTax = this.UnitPriceForTax;
            rt.Sales = this.Sales;
            rt.CustomersCode = CustomersCode;
            rt.SlipNum = this.SlipNum;
            rt.BillingName = this.BillingName;
            rt.BillingNameCode = this.BillingNameCode;
            rt.RecoveryType = this.RecoveryType;
            rt.PaymentDate = this.PaymentDate;
            rt.SalesName = this.SalesName;
            rt.ValidFlag = this.ValidFlag;
            rt.Fraction = this.Fraction;
            rt.UnitPriceDol = this.UnitPriceDol;
            rt.isDelete = this.isDelete;
            rt.BillingCode = this.BillingCode;
            rt.SendStatus = this.SendStatus;
            return rt;
        }

}
}
