' Holds one row of the 集計日マスター table. SetValue fills the three fields from a DataRow via GetValue
' and the descriptors in 集計日マスターTableFieldsType, and ToFieldsValueList pairs each descriptor with
' the current value, in field order.
Imports System.Data

Namespace Types.Db.Tables.PostgreSQL
Public Class 集計日マスターTableDataSetType
    Inherits DataSet

    ''' <summary>
    ''' A plain Int32, so it cannot hold Nothing; a new instance starts at 0, while the two dates
    ''' start as Nothing.
    ''' </summary>
    Public F_Y As System.Int32
    Public 集計開始日 As System.Nullable(Of System.DateTime)
    Public 集計終了日 As System.Nullable(Of System.DateTime)

    Public Sub New()
    End Sub

    Public Sub New(
        ByVal F_Y As System.Int32,
        ByVal 集計開始日 As System.Nullable(Of System.DateTime),
        ByVal 集計終了日 As System.Nullable(Of System.DateTime)
    )
        Me.New()
        Me.F_Y = F_Y
        Me.集計開始日 = 集計開始日
        Me.集計終了日 = 集計終了日
    End Sub

    Public Overrides Sub SetValue(valueSet As DataRow)
        Me.F_Y = GetValue(valueSet, 集計日マスターTableFieldsType.F_Y)
        Me.集計開始日 = GetValue(valueSet, 集計日マスターTableFieldsType.集計開始日)
        Me.集計終了日 = GetValue(valueSet, 集計日マスターTableFieldsType.集計終了日)
    End Sub

    ''' <summary>
    ''' Each call builds a new list, so callers may change it without touching this object.
    ''' </summary>
    Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
        Dim ret_fields_values As New System.Collections.Generic.List(Of FieldValueType)

        With ret_fields_values
            .Add(New FieldValueType(集計日マスターTableFieldsType.F_Y, Me.F_Y))
            .Add(New FieldValueType(集計日マスターTableFieldsType.集計開始日, Me.集計開始日))
            .Add(New FieldValueType(集計日マスターTableFieldsType.集計終了日, Me.集計終了日))
        End With

        Return ret_fields_values
    End Function
End Class
End Namespace
