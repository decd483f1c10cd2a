' Descriptors for the 顧客ランクマスター table, all _INTEGER except ランク; only ランクID passes True for the
' third and fourth arguments.
Namespace Types.Db.Tables.PostgreSQL
Public Class 顧客ランクマスターTableFieldsType
    Implements ITableFields

    Public Shared ReadOnly ランクID As New FieldType("ランクid", FieldType.fieldTypes._INTEGER, True, True, "ランクID")
    Public Shared ReadOnly 顧客ID As New FieldType("顧客id", FieldType.fieldTypes._INTEGER, False, False, "顧客ID")
    Public Shared ReadOnly チャージID As New FieldType("チャージid", FieldType.fieldTypes._INTEGER, False, False, "チャージID")
    ''' <summary>
    ''' The column name "f/y" is lower case and holds a slash, so the field is named F_Y.
    ''' </summary>
    Public Shared ReadOnly F_Y As New FieldType("f/y", FieldType.fieldTypes._INTEGER, False, False, "F/Y")
    Public Shared ReadOnly ランク As New FieldType("ランク", FieldType.fieldTypes._CHARACTER, False, False, "ランク")
    Public Shared ReadOnly 営業担当者ID As New FieldType("営業担当者id", FieldType.fieldTypes._INTEGER, False, False, "営業担当者ID")

End Class
End Namespace
