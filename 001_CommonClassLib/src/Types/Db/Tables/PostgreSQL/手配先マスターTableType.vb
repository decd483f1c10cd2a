' Holds one row of the 手配先 master table as typed public fields and converts it in both directions
' through two overridden base-class hooks. SetValue reads a DataRow column by column using the
' shared descriptors in 手配先マスターTableFieldsType. ToFieldsValueList turns the fields back into
' descriptor and value pairs. Both directions go through the same descriptor objects, so changing
' a descriptor's column string affects reading and writing alike.
Namespace Types.Db.Tables.PostgreSQL
    Public Class 手配先マスターTableDataSetType
        Inherits DataSet
        Public 手配先ID As String
        Public 手配先名 As String
        ''' <summary>
        ''' Nullable, so the field can be left without a value when no update time is present.
        ''' </summary>
        Public 最終更新日時 As Nullable(Of DateTime)
        Public 最終更新者 As Nullable(Of Integer)
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Calls the parameterless constructor first. Then it copies each argument into the field
        ''' of the same name, which needs Me. because the parameters shadow the fields.
        ''' </summary>
        Public Sub New(ByVal 手配先ID As String, _
                       ByVal 手配先名 As String, _
                       ByVal 最終更新日時 As Nullable(Of DateTime), _
                       ByVal 最終更新者 As Nullable(Of Integer))
            Me.New()
            Me.手配先ID = 手配先ID
            Me.手配先名 = 手配先名
            Me.最終更新日時 = 最終更新日時
            Me.最終更新者 = 最終更新者
        End Sub

        Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)
            Me.手配先ID = GetValue(valueSet, 手配先マスターTableFieldsType.手配先ID)
            Me.手配先名 = GetValue(valueSet, 手配先マスターTableFieldsType.手配先名)
            Me.最終更新日時 = GetValue(valueSet, 手配先マスターTableFieldsType.最終更新日時)
            Me.最終更新者 = GetValue(valueSet, 手配先マスターTableFieldsType.最終更新者)
        End Sub

        ''' <summary>
        ''' Builds a new list on every call, pairing each descriptor with the field's current value
        ''' in declaration order. Later changes to the fields show up only in a list from a later
        ''' call.
        ''' </summary>
        Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
            Dim results As New List(Of FieldValueType)
            With results
                .Add(New FieldValueType(手配先マスターTableFieldsType.手配先ID, 手配先ID))
                .Add(New FieldValueType(手配先マスターTableFieldsType.手配先名, 手配先名))
                .Add(New FieldValueType(手配先マスターTableFieldsType.最終更新日時, 最終更新日時))
                .Add(New FieldValueType(手配先マスターTableFieldsType.最終更新者, 最終更新者))
            End With
            Return results
        End Function
    End Class

    ''' <summary>
    ''' 手配先マスターテーブルのフィールド定義クラス
    ''' </summary>
    Public Class 手配先マスターTableFieldsType
        Implements ITableFields

        ''' <summary>
        ''' The arguments are the column string, the column kind, two flags and a display label.
        ''' Only the ID column has both flags set.
        ''' </summary>
        Public Shared ReadOnly 手配先ID As New FieldType("手配先id", FieldType.fieldTypes._CHARACTER, True, True, "手配先ID")
        Public Shared ReadOnly 手配先名 As New FieldType("手配先名", FieldType.fieldTypes._CHARACTER, False, False, "手配先名")
        Public Shared ReadOnly 最終更新日時 As New FieldType("最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
        Public Shared ReadOnly 最終更新者 As New FieldType("最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")

    End Class
End Namespace
