/*
 * Holds one sales detail line: its process and process-detail numbers and names, the quantity, the
 * double field アットマーク, and the minus and plus adjustment amounts. The constructor calls Clear so
 * that every field has a defined start value.
 */
using SalesInput;

namespace SalesInput
{
    /// <summary>
    /// 売上Detailsデータを扱うデータ構造体
    /// </summary>
    public class SalesDetailsMaster
    {
        /// <summary>売上詳細ID</summary>
        public int? 売上詳細id;
        /// <summary>売上ID</summary>
        public int 売上id;
        /// <summary>工程no</summary>
        public int 工程no;
        /// <summary>工程</summary>
        public string 工程;
        /// <summary>工程詳細no</summary>
        public int 工程詳細no;
        /// <summary>工程詳細</summary>
        public string 工程詳細;
        /// <summary>数量</summary>
        public int 数量;
        /// <summary>@</summary>
        public double アットマーク;
        /// <summary>-調整額</summary>
        public int マイナス調整金額;
        /// <summary>+調整額</summary>
        public int プラス調整金額;
        /// <summary>備考</summary>
        public string 備考;

        /// <summary>
        /// デフォルトコンストラクタ
        /// </summary>
        public SalesDetailsMaster()
        {
            Clear();
        }

        /// <summary>
        /// 初期化処理
        /// </summary>
        public void Clear()
        {
            // Only 売上詳細id is nullable, and it starts as null while 売上id and the other numbers
            // start at 0, so a missing detail ID can be told apart from ID 0.
            売上詳細id = null;
            売上id = 0;
            工程no = 0;
            工程 = string.Empty;
            工程詳細no = 0;
            工程詳細 = string.Empty;
            数量 = 0;
            アットマーク = 0;
            マイナス調整金額 = 0;
            プラス調整金額 = 0;
            備考 = string.Empty;
        }
    }
}
