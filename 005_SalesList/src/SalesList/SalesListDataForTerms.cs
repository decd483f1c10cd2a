using System;
using CommonClassLib;

namespace SalesList
{
    /// <summary>
    /// 売上一覧の条件用データ
    /// </summary>
    public class SalesListDataForTerms
    {
        /// <summary>
        /// 納品書番号
        /// </summary>
        public int? SlipNum;

        /// <summary>
        /// 見積番号
        /// </summary>
        public string EstimatedNum;

        /// <summary>
        /// 得意先ID
        /// </summary>
        public string Customer;

        /// <summary>
        /// 納品書発行日FROM
        /// </summary>
        public DateTime? StartDocumentDate;

        /// <summary>
        /// 納品書発行日TO
        /// </summary>
        public DateTime? EndDocumentDate;

        /// <summary>
        /// 請求予定日FROM
        /// </summary>
        public DateTime? StartCutoffDate;

        /// <summary>
        /// 請求予定日TO
        /// </summary>
        public DateTime? EndCutoffDate;

        /// <summary>
        /// 検索タイプ
        /// </summary>
        public int? SearchPattern;

        /// <summary>
        /// 入金予定日
        /// </summary>
        public DateTime? StartDateRecovery;

        /// <summary>
        /// 入金予定日
        /// </summary>
        public DateTime? EndDateRecovery;

        /// <summary>
        /// 請求番号
        /// </summary>
        public int? InvoiceNumber;

        /// <summary>
        /// 指示書番号
        /// </summary>
        public string InstructionsNo;

        /// <summary>
        /// 納品書発行状態
        /// </summary>
        public int? InputState;

        /// <summary>
        /// 請求書発行状態
        /// </summary>
        public int? InvoicingState;

        /// <summary>
        /// 削除済みを含める
        /// </summary>
        public int? DeletedIncluding;

        /// <summary>
        /// 専用伝票
        /// </summary>
        public int? PrivateVoucher;

        /// <summary>
        /// 通貨
        /// </summary>
        public int? Currency;

        /// <summary>
        /// 確定状態
        /// </summary>
        public int? RegistrationStatus;

        /// <summary>
        /// 送信情報
        /// </summary>
        public int? SendStatus;

        /// <summary>
        /// デフォルトコンストラクタ
        /// </summary>
        public SalesListDataForTerms()
        {
            Clear();
        }

        /// <summary>
        /// 初期化処理
        /// </summary>
        public void Clear()
        {
            SlipNum = null;
            EstimatedNum = null;
            Customer = null;
            StartDocumentDate = null;
            EndDocumentDate = null;
            StartCutoffDate = null;
            EndCutoffDate = null;
            SearchPattern = null;
            StartDateRecovery = null;
            EndDateRecovery = null;
            InvoiceNumber = null;
            InstructionsNo = null;
            InputState = null;
            InvoicingState = null;
            DeletedIncluding = null;
            PrivateVoucher = null;
            Currency = null;
            RegistrationStatus = null;
            SendStatus = null;
        }
    }
}
