/*
 * Holds one estimate detail line: estimate number, group and sequence numbers, item name, and
 * nullable quantity, unit and unit price. It also computes the line amount from quantity and unit
 * price.
 */
namespace ProcessDirective.SubWindow
{
    public class DetailsEstimatesTableData
    {
        public string 見積番号;
        public int? グループ番号;
        public int? シーケンス番号;
        public string 品名;
        public int? 詳細;
        public int? 数量;
        public int? 単位;
        public int? 単価;
        /// <summary>
        /// データテーブルクラス
        /// </summary>
        public DetailsEstimatesTableData()
        {
            // The constructor calls Clear, so a new instance and a cleared one start in the same
            // state.
            Clear();
        }

        /// <summary>
        /// データのクリア
        /// </summary>
        public void Clear()
        {
            // The string fields reset to String.Empty and the numeric fields to null, which means
            // not set.
            見積番号 = string.Empty;
            グループ番号 = null;
            シーケンス番号 = null;
            品名 = string.Empty;
            詳細 = null;
            数量 = null;
            単位 = null;
            単価 = null;
        }

        /// <summary>
        /// 金額の計算
        /// </summary>
        /// <returns></returns>
        public int getTotalAmount()
        {
            int totalAmount = 0;
            // Both values must be present to get an amount. If either is null the result is 0.
            // Example: 数量 3 and 単価 1200 give 3600.
            if (数量.HasValue && 単価.HasValue)
            {
                totalAmount = (int)数量 * (int)単価;
            }
            else
            {
                totalAmount = 0;
            }
            return totalAmount;
        }

    }
}
