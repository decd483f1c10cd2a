' Holds one row of the 訪問ランクマスター table in public fields, one per column. SetValue fills the fields
' from a DataRow through GetValue, keyed by the shared descriptors in 訪問ランクマスターTableFieldsType.
' ToFieldsValueList goes the other way, pairing each descriptor with its field's current value. A
' new column needs a field, a descriptor, a SetValue line and a list entry, all kept in step.
Imports System.Data

Namespace Types.Db.Tables.PostgreSQL
Public Class 訪問ランクマスターTableDataSetType
    Inherits DataSet

    Public 訪問ランクID As System.String
    Public 訪問ランク名 As System.String
    ''' <summary>
    ''' Nullable, so an unset update time is held as Nothing rather than a default date.
    ''' </summary>
    Public 最終更新日時 As System.Nullable(Of System.DateTime)
    Public 最終更新者 As System.Nullable(Of System.Int32)

    Public Sub New()
    End Sub

    Public Sub New(
        ByVal 訪問ランクID As System.String,
        ByVal 訪問ランク名 As System.String,
        ByVal 最終更新日時 As System.Nullable(Of System.DateTime),
        ByVal 最終更新者 As System.Nullable(Of System.Int32)
    )
        ' Me.New has to be the first statement; the empty constructor runs before each argument is
        ' copied into the field of the same name.
        Me.New()
        Me.訪問ランクID = 訪問ランクID
        Me.訪問ランク名 = 訪問ランク名
        Me.最終更新日時 = 最終更新日時
        Me.最終更新者 = 最終更新者
    End Sub

    Public Overrides Sub SetValue(valueSet As DataRow)
        Me.訪問ランクID = GetValue(valueSet, 訪問ランクマスターTableFieldsType.訪問ランクID)
        Me.訪問ランク名 = GetValue(valueSet, 訪問ランクマスターTableFieldsType.訪問ランク名)
        Me.最終更新日時 = GetValue(valueSet, 訪問ランクマスターTableFieldsType.最終更新日時)
        Me.最終更新者 = GetValue(valueSet, 訪問ランクマスターTableFieldsType.最終更新者)
    End Sub

    Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
        Dim ret_fields_values As New System.Collections.Generic.List(Of FieldValueType)

        With ret_fields_values
            .Add(New FieldValueType(訪問ランクマスターTableFieldsType.訪問ランクID, Me.訪問ランクID))
            .Add(New FieldValueType(訪問ランクマスターTableFieldsType.訪問ランク名, Me.訪問ランク名))
            .Add(New FieldValueType(訪問ランクマスターTableFieldsType.最終更新日時, Me.最終更新日時))
            .Add(New FieldValueType(訪問ランクマスターTableFieldsType.最終更新者, Me.最終更新者))
        End With

        Return ret_fields_values
    End Function
End Class
End Namespace
