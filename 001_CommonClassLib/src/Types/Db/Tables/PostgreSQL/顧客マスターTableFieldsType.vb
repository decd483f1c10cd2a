' Shared FieldType descriptors for the 顧客マスター table, one per column. Names with Latin letters are
' lower case in the first argument (顧客id, fax番号) and keep upper case in the last. Only 顧客ID passes
' True for the third and fourth arguments. 顧客ID and 取引先コード are the only _INTEGER descriptors; all
' others are _CHARACTER with False, False.
Namespace Types.Db.Tables.PostgreSQL
Public Class 顧客マスターTableFieldsType
    Implements ITableFields

    Public Shared ReadOnly 顧客ID As New FieldType("顧客id", FieldType.fieldTypes._INTEGER, True, True, "顧客ID")
    Public Shared ReadOnly 会社名 As New FieldType("会社名", FieldType.fieldTypes._CHARACTER, False, False, "会社名")
    Public Shared ReadOnly カイシャメイ As New FieldType("カイシャメイ", FieldType.fieldTypes._CHARACTER, False, False, "カイシャメイ")
    ''' <summary>
    ''' The name contains a full-width slash, which the field name 支社名_支店名 replaces with an
    ''' underscore.
    ''' </summary>
    Public Shared ReadOnly 支社名_支店名 As New FieldType("支社名／支店名", FieldType.fieldTypes._CHARACTER, False, False, "支社名／支店名")
    Public Shared ReadOnly 請求先住所 As New FieldType("請求先住所", FieldType.fieldTypes._CHARACTER, False, False, "請求先住所")
    Public Shared ReadOnly 市区町村 As New FieldType("市区町村", FieldType.fieldTypes._CHARACTER, False, False, "市区町村")
    Public Shared ReadOnly 都道府県 As New FieldType("都道府県", FieldType.fieldTypes._CHARACTER, False, False, "都道府県")
    Public Shared ReadOnly 郵便番号 As New FieldType("郵便番号", FieldType.fieldTypes._CHARACTER, False, False, "郵便番号")
    Public Shared ReadOnly 国名 As New FieldType("国名", FieldType.fieldTypes._CHARACTER, False, False, "国名")
    Public Shared ReadOnly 電話番号 As New FieldType("電話番号", FieldType.fieldTypes._CHARACTER, False, False, "電話番号")
    Public Shared ReadOnly 内線番号 As New FieldType("内線番号", FieldType.fieldTypes._CHARACTER, False, False, "内線番号")
    Public Shared ReadOnly FAX番号 As New FieldType("fax番号", FieldType.fieldTypes._CHARACTER, False, False, "FAX番号")
    Public Shared ReadOnly 電子メールアドレス As New FieldType("電子メールアドレス", FieldType.fieldTypes._CHARACTER, False, False, "電子メールアドレス")
    ''' <summary>
    ''' The data set type stores this value as Nullable(Of Int32).
    ''' </summary>
    Public Shared ReadOnly 取引先コード As New FieldType("取引先コード", FieldType.fieldTypes._INTEGER, False, False, "取引先コード")
    Public Shared ReadOnly 営業担当者 As New FieldType("営業担当者", FieldType.fieldTypes._CHARACTER, False, False, "営業担当者")
    Public Shared ReadOnly 備考 As New FieldType("備考", FieldType.fieldTypes._CHARACTER, False, False, "備考")
    Public Shared ReadOnly 取引区分 As New FieldType("取引区分", FieldType.fieldTypes._CHARACTER, False, False, "取引区分")

End Class
End Namespace
