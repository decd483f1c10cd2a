using System;
using CommonClassLib;

namespace SalesList
{
    //----------------------------------------
    // 入金情報データ構造クラス
    //----------------------------------------
    /// <summary>
    /// 入金情報データを扱うデータ構造体
    /// </summary>
    public class PaymentInformationData
    {
        /// <summary>
        /// 請求番号
        /// </summary>
        public int BillingNo;

        /// <summary>
        /// 入金日
        /// </summary>
        public DateTime PaymentDay;

        /// <summary>
        /// 入金金額
        /// </summary>
        public int DepositAmount;

        /// <summary>
        /// 備考
        /// </summary>
        public string Remarks;

        /// <summary>
        /// デフォルトコンストラクタ
        /// </summary>
        public PaymentInformationData()
        {
            Clear();
        }

        /// <summary>
        /// 初期化処理
        /// </summary>
        public void Clear()
        {
            BillingNo = 0;
            PaymentDay = System.DateTime.Now;
            DepositAmount = 0;
            Remarks = string.Empty;
        }
    }
}
