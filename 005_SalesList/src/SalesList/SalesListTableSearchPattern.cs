/*
 * Holds one saved search pattern for the sales list as public fields named in Japanese. Every
 * field is nullable, so null stands for a condition that was not set. Each of the three date
 * ranges (納品書発行日, 請求予定日, 入金予定日) has a start and an end, and each of those is split into 加減値, 月 and
 * 日 integers. The constructor clears all fields through Clear.
 */
namespace SalesList
{
    /// <summary>
    /// 売上一覧テーブル検索条件プロパティ
    /// </summary>
    public class SalesListTableSearchPattern
    {
        #region フィールド　DBカラム名
        
        //パターンidプロパティ
        public int? パターンid;
        //パターン名称プロパティ
        public string パターン名称;
        //納品書noプロパティ
        public int? 納品書no;
        //見積番号プロパティ
        public string 見積番号;
        //顧客プロパティ
        public int? 請求先;
        //納品書発行日開始加減値プロパティ
        public int? 納品書発行日開始加減値;
        //納品書発行日開始_月プロパティ
        public int? 納品書発行日開始月;
        //納品書発行日開始_日プロパティ
        public int? 納品書発行日開始日;
        //納品書発行日終了加減値プロパティ
        public int? 納品書発行日終了加減値;
        //納品書発行日終了_月プロパティ
        public int? 納品書発行日終了月;
        //納品書発行日終了_日プロパティ
        public int? 納品書発行日終了日;
        //請求予定日開始加減値プロパティ
        public int? 請求予定日開始加減値;
        //請求予定日開始_月プロパティ
        public int? 請求予定日開始月;
        //請求予定日開始_日プロパティ
        public int? 請求予定日開始日;
        //請求予定日終了加減値プロパティ
        public int? 請求予定日終了加減値;
        //請求予定日終了_月プロパティ
        public int? 請求予定日終了月;
        //請求予定日終了_日プロパティ
        public int? 請求予定日終了日;
        //入金予定日開始加減値プロパティ
        public int? 入金予定日開始加減値;
        //入金予定日開始_月プロパティ
        public int? 入金予定日開始月;
        //入金予定日開始_日プロパティ
        public int? 入金予定日開始日;
        //入金予定日終了加減値プロパティ
        public int? 入金予定日終了加減値;
        //入金予定日終了_月プロパティ
        public int? 入金予定日終了月;
        //入金予定日終了_日プロパティ
        public int? 入金予定日終了日;
        //指示書番号プロパティ
        public string 指示書番号;
        //請求書番号プロパティ
        public int? 請求書番号;
        //納品書発行状態
        public string 納品書発行状態;
        //請求書発行プロパティ
        public string 請求書発行;
        //削除済みを含めるプロパティ
        public string 削除済みを含める;
        //専用伝票プロパティ
        public string 専用伝票;
        //通貨プロパティ
        public string 通貨;

        #endregion

        #region コンストラクタ
        /// <summary>
        /// 指定しない場合
        /// </summary>
        public SalesListTableSearchPattern()
        {
            // Calling Clear means a new pattern starts with no conditions set at all.
            this.Clear();
        }

        #endregion

        #region メソッド
        /// <summary>
        /// フィールドを初期化
        /// </summary>
        public void Clear()
        {
            // Sets all 30 fields to null, including the string flags such as 削除済みを含める and 通貨,
            // which are strings rather than booleans, so null is the only unset marker.
            パターンid = null;
            パターン名称 = null;
            納品書no = null;
            見積番号 = null;
            請求先 = null;
            // Each range end takes three consecutive fields, so the 18 date fields here form six
            // triplets: start and end for each of the three dates.
            納品書発行日開始加減値 = null;
            納品書発行日開始月 = null;
            納品書発行日開始日 = null;
            納品書発行日終了加減値 = null;
            納品書発行日終了月 = null;
            納品書発行日終了日 = null;
            請求予定日開始加減値 = null;
            請求予定日開始月 = null;
            請求予定日開始日 = null;
            請求予定日終了加減値 = null;
            請求予定日終了月 = null;
            請求予定日終了日 = null;
            入金予定日開始加減値 = null;
            入金予定日開始月 = null;
            入金予定日開始日 = null;
            入金予定日終了加減値 = null;
            入金予定日終了月 = null;
            入金予定日終了日 = null;
            // The string and int? fields that follow hold single-value conditions; 請求書番号 is
            // numeric, while 指示書番号 is kept as text.
            指示書番号 = null;
            請求書番号 = null;
            納品書発行状態 = null;
            請求書発行 = null;
            削除済みを含める = null;
            専用伝票 = null;
            通貨 = null;
        }
        #endregion
    }
}
