' Shared FieldType descriptors for the 顧客担当者マスター table, one per column. 担当者ID is the only one
' passing True for the third and fourth arguments. 担当者ID and 顧客ID are the only _INTEGER columns;
' the rest are _CHARACTER. Names with Latin letters are lower case in the first argument (担当者id,
' 顧客id, fax番号) and keep upper case in the last.
Namespace Types.Db.Tables.PostgreSQL
Public Class 顧客担当者マスターTableFieldsType
    Implements ITableFields

    Public Shared ReadOnly 担当者ID As New FieldType("担当者id", FieldType.fieldTypes._INTEGER, True, True, "担当者ID")
    Public Shared ReadOnly 顧客ID As New FieldType("顧客id", FieldType.fieldTypes._INTEGER, False, False, "顧客ID")
    Public Shared ReadOnly 部署名 As New FieldType("部署名", FieldType.fieldTypes._CHARACTER, False, False, "部署名")
    Public Shared ReadOnly 役職 As New FieldType("役職", FieldType.fieldTypes._CHARACTER, False, False, "役職")
    Public Shared ReadOnly 氏名 As New FieldType("氏名", FieldType.fieldTypes._CHARACTER, False, False, "氏名")
    Public Shared ReadOnly シメイ As New FieldType("シメイ", FieldType.fieldTypes._CHARACTER, False, False, "シメイ")
    Public Shared ReadOnly 電話番号 As New FieldType("電話番号", FieldType.fieldTypes._CHARACTER, False, False, "電話番号")
    Public Shared ReadOnly 内線番号 As New FieldType("内線番号", FieldType.fieldTypes._CHARACTER, False, False, "内線番号")
    Public Shared ReadOnly FAX番号 As New FieldType("fax番号", FieldType.fieldTypes._CHARACTER, False, False, "FAX番号")
    Public Shared ReadOnly 電子メールアドレス As New FieldType("電子メールアドレス", FieldType.fieldTypes._CHARACTER, False, False, "電子メールアドレス")
    Public Shared ReadOnly 備考 As New FieldType("備考", FieldType.fieldTypes._CHARACTER, False, False, "備考")

End Class
End Namespace
