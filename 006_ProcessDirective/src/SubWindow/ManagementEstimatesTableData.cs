/*
 * Holds one estimate header row and the list of its detail lines, with nullable fields for values
 * that may be absent. The constructor calls Clear, so a new instance starts with an empty detail
 * list, empty strings and null numbers and dates, and getTotalAmount sums the per-line totals from
 * that list.
 */
using System;
using System.Collections.Generic;

namespace ProcessDirective.SubWindow
{
    /// <summary>
    /// 見積管理テーブルデータクラス
    /// </summary>
    /// <remarks>
    /// 見積書を制御するデータを格納します
    /// </remarks>
    public class ManagementEstimatesTableData
    {
        /// <summary>
        /// 見積書の明細情報のコレクションです
        /// </summary>
        public List<DetailsEstimatesTableData> _detailsEstimatesTableDatas;
        public string 見積番号;
        public string 発行年月;
        public int? 発行連番;
        public int? 顧客ID;
        public int? 請求先No;
        public string 見積内容;
        public int? 受渡場所;
        public int? 支払い条件;
        public int? 営業担当者;
        public int? 有効期限日数;
        public DateTime? 有効期限;
        public string 備考;
        public int? 入力者;
        public DateTime? 見積発行日;
        public DateTime? 更新日時;
        public string 状態フラグ;

        /// <summary>
        /// 見積管理テーブルデータのデフォルトコンストラクタです
        /// </summary>
        public ManagementEstimatesTableData()
        {
            this.Clear();
        }

        /// <summary>
        /// 見積管理テーブルデータを初期化します
        /// </summary>
        public void Clear()
        {
            // Clear assigns a new empty list rather than emptying the old one, so a list reference
            // taken earlier keeps its items.
            this._detailsEstimatesTableDatas = new List<DetailsEstimatesTableData>();
            this.見積番号 = string.Empty;
            this.発行年月 = string.Empty;
            // Text fields reset to string.Empty, while nullable int and DateTime fields reset to
            // null to mark a value as not set.
            this.発行連番 = null;  
            this.顧客ID = null;
            this.請求先No = null;
            this.見積内容 = string.Empty;
            this.受渡場所 = null;
            this.支払い条件 = null;
            this.営業担当者 = null;
            this.有効期限日数 = null;
            this.有効期限 = null;
            this.備考 = string.Empty;
            this.入力者 = null;
            this.見積発行日 = null;
            this.更新日時 = null;
            this.状態フラグ = string.Empty;
        }

        /// <summary>
        /// 合計金額を取得します。
        /// </summary>
        /// <returns>合計金額</returns>
        public int getTotalAmount()
        {
            // Starts at 0, so an estimate with no detail lines totals 0; lines totalling 1200 and
            // 300 give 1500.
            int rtn = 0;
            foreach (DetailsEstimatesTableData edt in this._detailsEstimatesTableDatas)
            {
                rtn += edt.getTotalAmount();
            }
            return rtn;
        }
    }
}
