/*
 * Holds the values of one sales input record as public fields. The constructor and Clear reset
 * every field to a fixed default, and DeepCopy builds a new instance field by field. Any field
 * added later has to be handled in both Clear and DeepCopy, or copies and reset objects will
 * silently miss it.
 */
using System;

namespace SalesInput
{
    public class SalesInputDataForTerms
    {
        #region ●フィールド
        //指示書番号
        public string InstructionsNum;
        //納品書番号
        public string SlipNum;
        //見積番号
        public string EstimatedNum;
        //顧客
        public string Customer;
        //発行日
        public DateTime? DocumentDate;
        //請求予定日
        public DateTime? BillingDate;
        //入金予定日
        public DateTime? DatePayment;
        //税区分
        public string TaxCategory;
        //請求
        public int Billing;
        //入金
        public int Deposit;
        //請求書番号
        public int? BillingNo;
        //担当者
        public string SalesRepresentative;
        //備考
        public string Memo;
        //課税方式
        public int TaxationMethod;
        //値引き
        public int Discount;
        //通貨
        public int CurrencyFlag;
        //為替レート
        public double? ExchangeRate;
        //処理メモ
        public string ProcessMemo;
        //登録状態
        public int RegistrationStatus;
        //原価見積番号
        public string CostQuoteNo;
        //送付状態
        public int sendStatus;

        #endregion ●フィールド(Fine)

        #region コンストラクタ
        /// <summary>
        /// 指定しない場合
        /// </summary>
        public SalesInputDataForTerms()
        {
            // Running Clear here means a new instance never starts with null strings; each string
            // field starts as string.Empty and each nullable date, number or rate starts as null.
            this.Clear();
        }
        #endregion
        /// <summary>
        /// Resets all 21 fields. Strings become empty, nullable values become null and the ints
        /// become 0, apart from sendStatus.
        /// </summary>
        public void Clear()
        {
            InstructionsNum = string.Empty;
            SlipNum = string.Empty;
            EstimatedNum = string.Empty;
            Customer = string.Empty;
            this.SalesRepresentative = string.Empty;
            DocumentDate = null;
            BillingDate = null;
            DatePayment = null;
            TaxCategory = string.Empty;
            Billing = 0;
            Deposit = 0;
            BillingNo = null;
            Memo = string.Empty;
            TaxationMethod = 0;
            Discount = 0;
            CurrencyFlag = 0;
            ExchangeRate = null;
            ProcessMemo = string.Empty;
            RegistrationStatus = 0;
            CostQuoteNo = string.Empty;
            // sendStatus is the only field whose default is 1 rather than 0, so a cleared record
            // starts in that state.
            this.sendStatus = 1;
        }

        /// <summary>
        /// ディープコピー
        /// </summary>
        public SalesInputDataForTerms DeepCopy()
        {
            // The constructor first runs Clear on the new object, and every field is then
            // overwritten from this instance.
            SalesInputDataForTerms terms = new SalesInputDataForTerms();
            // Strings are immutable and the remaining fields are value or nullable value types, so
            // copying each field gives a copy whose later edits never reach the original.
            terms.InstructionsNum = this.InstructionsNum;
            terms.SlipNum = this.SlipNum;
            terms.EstimatedNum = this.EstimatedNum;
            terms.Customer = this.Customer;
            terms.SalesRepresentative = this.SalesRepresentative;
            terms.DocumentDate = this.DocumentDate;
            terms.BillingDate = this.BillingDate;
            terms.DatePayment = this.DatePayment;
            terms.TaxCategory = this.TaxCategory;
            terms.Billing = this.Billing;
            terms.Deposit = this.Deposit;
            terms.BillingNo = this.BillingNo;
            terms.Memo = this.Memo;
            terms.TaxationMethod = this.TaxationMethod;
            terms.Discount = this.Discount;
            terms.CurrencyFlag = this.CurrencyFlag;
            terms.ExchangeRate = this.ExchangeRate;
            terms.ProcessMemo = this.ProcessMemo;
            terms.RegistrationStatus = this.RegistrationStatus;
            terms.CostQuoteNo = this.CostQuoteNo;
            terms.sendStatus = this.sendStatus;

            // Returns an independent copy; for example, changing terms.Billing from 5000 to 0
            // leaves this.Billing at 5000.
            return terms;
        }
    }
}
