' Shared FieldType descriptors for the 訪問ランクマスター table, one per column, used by the matching data
' set type to read rows and build field-value lists.
Namespace Types.Db.Tables.PostgreSQL
Public Class 訪問ランクマスターTableFieldsType
    Implements ITableFields

    Public Shared ReadOnly 訪問ランクID As New FieldType("訪問ランクid", FieldType.fieldTypes._CHARACTER, True, True, "訪問ランクID")
    Public Shared ReadOnly 訪問ランク名 As New FieldType("訪問ランク名", FieldType.fieldTypes._CHARACTER, True, False, "訪問ランク名")
    Public Shared ReadOnly 最終更新日時 As New FieldType("最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
    Public Shared ReadOnly 最終更新者 As New FieldType("最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")

End Class
End Namespace
