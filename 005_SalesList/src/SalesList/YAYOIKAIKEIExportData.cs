/*
 * Holds the 25 values of one journal line for export. The debit side (借方) and credit side (貸方)
 * each have account, sub-account, department, tax category, amount and tax amount fields. These
 * are followed by summary, number, due date, type, origin, memo, 付箋1, 付箋2 and an adjustment field.
 * 取引日時 and 期日 are stored as strings rather than DateTime, so their text format is set by the code
 * that fills them.
 */
using CommonClassLib;

namespace SalesList
{
    //----------------------------------------
    // CSVデータ構造クラス
    //----------------------------------------
    /// <summary>
    /// 帳票データを扱うデータ構造体
    /// </summary>
    public class YAYOIKAIKEIExportData
    {
        /// <summary>識別フラグ</summary>
        public string 識別フラグ;
        /// <summary>伝票番号</summary>
        public int 伝票No;
        /// <summary>決算書</summary>
        public string 決算;
        /// <summary>取引日時</summary>
        public string 取引日時;
        /// <summary>借方勘定科目</summary>
        public string 借方勘定科目;
        /// <summary>借方補助科目</summary>
        public string 借方補助科目;
        /// <summary>借方部門</summary>
        public string 借方部門;
        /// <summary>借方税区分</summary>
        public string 借方税区分;
        /// <summary>借方金額</summary>
        public long 借方金額;
        /// <summary>借方税金額</summary>
        public int 借方税金額;
        /// <summary>貸方科目</summary>
        public string 貸方勘定科目;
        /// <summary>貸方補助科目</summary>
        public string 貸方補助科目;
        /// <summary>貸方部門</summary>
        public string 貸方部門;
        /// <summary>貸方税区分</summary>
        public string 貸方税区分;
        /// <summary>貸方金額</summary>
        public long 貸方金額;
        /// <summary>貸方税金額</summary>
        public int 貸方税金額;
        /// <summary>摘要1</summary> 
        public string 適用;
        /// <summary>番号</summary>
        public string 番号;
        /// <summary>期日</summary>
        public string 期日;
        /// <summary>タイプ</summary>
        public int タイプ;
        /// <summary>生成元</summary>
        public string 生成元;
        /// <summary>仕訳メモ</summary>
        public string 仕訳メモ;
        /// <summary>付箋1</summary>
        public int 付箋1;
        /// <summary>付箋2</summary>
        public int 付箋2;
        /// <summary>調整</summary>
        public string 調整;


        /// <summary>
        /// デフォルトコンストラクタ
        /// </summary>
        public YAYOIKAIKEIExportData()
        {
            // Calling Clear here means no string field on a new instance is ever null.
            Clear();
        }

        /// <summary>
        /// 初期化処理
        /// </summary>
        public void Clear()
        {
            // Strings are reset to string.Empty and numbers to 0, so a cleared record holds empty
            // text and zeros, never null.
            識別フラグ = string.Empty;
            伝票No = 0;
            決算 = string.Empty;
            取引日時 = string.Empty;
            借方勘定科目 = string.Empty;
            借方補助科目 = string.Empty;
            借方部門 = string.Empty;
            借方税区分 = string.Empty;
            // The two amount fields are long while the two tax amount fields are int, so an amount
            // beyond the int range fits but a tax amount that large would not.
            借方金額 = 0;
            借方税金額 = 0;
            貸方勘定科目 = string.Empty;
            貸方補助科目 = string.Empty;
            貸方部門 = string.Empty;
            貸方税区分 = string.Empty;
            貸方金額 = 0;
            貸方税金額 = 0;
            適用 = string.Empty;
            番号 = string.Empty;
            期日 = string.Empty;
            タイプ = 0;
            生成元 = string.Empty;
            仕訳メモ = string.Empty;
            付箋1 = 0;
            付箋2 = 0;
            調整 = string.Empty;
        }
    }
}
