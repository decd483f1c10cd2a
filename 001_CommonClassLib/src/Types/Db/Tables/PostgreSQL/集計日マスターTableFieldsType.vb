' Descriptors for the 集計日マスター table; the column "F/Y" maps to the field F_Y, since a slash cannot
' appear in a VB name.
Namespace Types.Db.Tables.PostgreSQL
Public Class 集計日マスターTableFieldsType
    Implements ITableFields

    Public Shared ReadOnly F_Y As New FieldType("F/Y", FieldType.fieldTypes._INTEGER, True, True, "F/Y")
    Public Shared ReadOnly 集計開始日 As New FieldType("集計開始日", FieldType.fieldTypes._TIMESTAMP, False, False, "集計開始日")
    Public Shared ReadOnly 集計終了日 As New FieldType("集計終了日", FieldType.fieldTypes._TIMESTAMP, False, False, "集計終了日")

End Class
End Namespace
