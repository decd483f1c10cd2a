// 売上入力が DataRow を列名で引くための列名の型
namespace CommonClassLib.Types.Db
{
    public enum 売上管理テーブルDataSetType { 伝票番号, 指示書番号, 顧客ID, 営業担当者, 伝票日付, 請求日, 入金予定日, 税区分, 伝票発行状態, 入金状態, 請求先no, メモ, 見積番号, 課税方法, 合計から値引, 通貨フラグ, 登録状態, 送付状態, 為替レート }
    public enum 売上明細テーブルDataSetType { 伝票番号, 詳細番号, 品名, 指示書no, 詳細内容, 数量, 単位, 単価, 備考, 売上詳細id, 税込み単価, ドル単価 }
    public enum 売上詳細マスタDataSetType { 売上id, 工程, 工程詳細, 工程詳細no }
    public enum 共通TableDataSetType { 区分コード, 名称 }
    public enum 顧客マスターTableDataSetType { 得意先コード, 会社名, 顧客id }
    /// <summary>
    /// The nested enums are reached through their static containers, as Periphery.見積データテーブル and
    /// Masters.売上項目マスター.
    /// </summary>
    public static class Periphery { public enum 見積データテーブル { 見積番号, 見積書1no, 見積書2no, 見積書3no, 見積書4no, 売上連絡用メモ } }
    public static class Masters { public enum 売上項目マスター { 売上項目id, 売上項目名, 工程名, 工程詳細no, 工程詳細名 } }
}
namespace CommonClassLib.Types.Db.Tables.PostgreSQL
{
    /// <summary>
    /// Has the same two members as 共通TableDataSetType, declared in a separate namespace.
    /// </summary>
    public enum 区分マスターDataSetType { 区分コード, 名称 }
}
