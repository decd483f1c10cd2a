' Holds one row of the 材質硬度 master table as four typed fields, following the same pattern as the
' other table types. SetValue loads the fields from a DataRow through the descriptors in
' 材質硬度マスターTableFieldsType. ToFieldsValueList returns descriptor and value pairs for writing back.
' The descriptors are shared ReadOnly instances, so every row object refers to the same four.
Namespace Types.Db.Tables.PostgreSQL
    Public Class 材質硬度マスターTableDataSetType
        Inherits DataSet
        Public 材質硬度ID As String
        Public 材質硬度名 As String
        ''' <summary>
        ''' The two update fields are Nullable, so they can be empty when the row carries no update
        ''' information.
        ''' </summary>
        Public 最終更新日時 As Nullable(Of DateTime)
        Public 最終更新者 As Nullable(Of Integer)

        Public Sub New()
        End Sub
        ''' <summary>
        ''' Chains to the empty parameterless constructor, then assigns each argument to the field
        ''' it shadows.
        ''' </summary>
        Public Sub New(ByVal 材質硬度ID As String, _
                       ByVal 材質硬度名 As String, _
                       ByVal 最終更新日時 As Nullable(Of DateTime), _
                       ByVal 最終更新者 As Nullable(Of Integer))
            Me.New()
            Me.材質硬度ID = 材質硬度ID
            Me.材質硬度名 = 材質硬度名
            Me.最終更新日時 = 最終更新日時
            Me.最終更新者 = 最終更新者
        End Sub

        ''' <summary>
        ''' Overwrites all four fields from the row each time it is called, so values set earlier
        ''' through the constructor do not survive a call.
        ''' </summary>
        Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)
            Me.材質硬度ID = GetValue(valueSet, 材質硬度マスターTableFieldsType.材質硬度ID)
            Me.材質硬度名 = GetValue(valueSet, 材質硬度マスターTableFieldsType.材質硬度名)
            Me.最終更新日時 = GetValue(valueSet, 材質硬度マスターTableFieldsType.最終更新日時)
            Me.最終更新者 = GetValue(valueSet, 材質硬度マスターTableFieldsType.最終更新者)
        End Sub

        ''' <summary>
        ''' The list order is ID, name, update time, updater, matching the field declarations. Each
        ''' call returns a separate list.
        ''' </summary>
        Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
            Dim results As New List(Of FieldValueType)
            With results
                .Add(New FieldValueType(材質硬度マスターTableFieldsType.材質硬度ID, 材質硬度ID))
                .Add(New FieldValueType(材質硬度マスターTableFieldsType.材質硬度名, 材質硬度名))
                .Add(New FieldValueType(材質硬度マスターTableFieldsType.最終更新日時, 最終更新日時))
                .Add(New FieldValueType(材質硬度マスターTableFieldsType.最終更新者, 最終更新者))
            End With
            Return results
        End Function
    End Class

    ''' <summary>
    ''' 材質硬度マスターテーブルのフィールド定義クラス
    ''' </summary>
    Public Class 材質硬度マスターTableFieldsType
        Implements ITableFields

        ''' <summary>
        ''' The ID is a character column with both flags set. The other three descriptors set
        ''' neither flag.
        ''' </summary>
        Public Shared ReadOnly 材質硬度ID As New FieldType("材質硬度id", FieldType.fieldTypes._CHARACTER, True, True, "材質硬度ID")
        Public Shared ReadOnly 材質硬度名 As New FieldType("材質硬度名", FieldType.fieldTypes._CHARACTER, False, False, "材質硬度名")
        Public Shared ReadOnly 最終更新日時 As New FieldType("最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
        Public Shared ReadOnly 最終更新者 As New FieldType("最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")

    End Class
End Namespace
