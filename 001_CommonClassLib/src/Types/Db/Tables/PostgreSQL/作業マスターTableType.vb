' Maps rows of the 作業マスター table to a plain object and back. SetValue fills the public fields from
' a DataRow by passing each shared descriptor of 作業マスターTableFieldsType to GetValue.
' ToFieldsValueList returns one FieldValueType per column, in the order the columns are declared.
' The constructor, the fields, both methods and the descriptor class list the same seven columns
' and must be kept in step.
Namespace Types.Db.Tables.PostgreSQL


Public Class 作業マスターTableDataSetType
    Inherits DataSet

    Public Sub New()

    End Sub

    Public Sub New(ByVal 工程ID As Integer,
        ByVal 作業ID As Integer,
        ByVal 作業名 As String,
        ByVal 判定区分 As String,
        ByVal 送信区分 As String,
        ByVal 最終更新日時 As System.Nullable(Of DateTime),
        ByVal 最終更新者 As System.Nullable(Of Integer))

        Me.New()
        Me.工程ID = 工程ID
        Me.作業ID = 作業ID
        Me.作業名 = 作業名
        Me.判定区分 = 判定区分
        Me.送信区分 = 送信区分
        Me.最終更新日時 = 最終更新日時
        Me.最終更新者 = 最終更新者
    End Sub

    Public 工程ID As Integer
    Public 作業ID As Integer
    Public 作業名 As String
    Public 判定区分 As String
    Public 送信区分 As String
    Public 最終更新日時 As System.Nullable(Of DateTime)
    ''' <summary>
    ''' Only 最終更新日時 and 最終更新者 are Nullable. 工程ID and 作業ID are plain Integers, which read as 0 after
    ''' the parameterless constructor or when Nothing is assigned.
    ''' </summary>
    Public 最終更新者 As System.Nullable(Of Integer)

    Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)

        Me.工程ID = GetValue(valueSet, 作業マスターTableFieldsType.工程ID)
        Me.作業ID = GetValue(valueSet, 作業マスターTableFieldsType.作業ID)
        Me.作業名 = GetValue(valueSet, 作業マスターTableFieldsType.作業名)
        Me.判定区分 = GetValue(valueSet, 作業マスターTableFieldsType.判定区分)
        Me.送信区分 = GetValue(valueSet, 作業マスターTableFieldsType.送信区分)
        Me.最終更新日時 = GetValue(valueSet, 作業マスターTableFieldsType.最終更新日時)
        Me.最終更新者 = GetValue(valueSet, 作業マスターTableFieldsType.最終更新者)

    End Sub

    Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
        Dim retObj As New List(Of FieldValueType)
        With retObj
            .Add(New FieldValueType(作業マスターTableFieldsType.工程ID, Me.工程ID))
            .Add(New FieldValueType(作業マスターTableFieldsType.作業ID, Me.作業ID))
            .Add(New FieldValueType(作業マスターTableFieldsType.作業名, Me.作業名))
            .Add(New FieldValueType(作業マスターTableFieldsType.判定区分, Me.判定区分))
            .Add(New FieldValueType(作業マスターTableFieldsType.送信区分, Me.送信区分))
            .Add(New FieldValueType(作業マスターTableFieldsType.最終更新日時, Me.最終更新日時))
            .Add(New FieldValueType(作業マスターTableFieldsType.最終更新者, Me.最終更新者))
        End With
        Return retObj
    End Function
End Class


Public Class 作業マスターTableFieldsType
    Implements ITableFields
    ''' <summary>
    ''' 工程ID and 作業ID set both flags. Their first strings end in lower-case "id", while the last
    ''' strings keep "ID".
    ''' </summary>
    Public Shared ReadOnly 工程ID As New FieldType("工程id", FieldType.fieldTypes._INTEGER, True,
                             True, "工程ID")

    Public Shared ReadOnly 作業ID As New FieldType("作業id", FieldType.fieldTypes._INTEGER, True,
                             True, "作業ID")

    ''' <summary>
    ''' 作業名, 判定区分 and 送信区分 set the first flag without the second, so the two flags vary
    ''' independently; the last two columns set neither.
    ''' </summary>
    Public Shared ReadOnly 作業名 As New FieldType("作業名", FieldType.fieldTypes._CHARACTER, True,
                             False, "作業名")

    Public Shared ReadOnly 判定区分 As New FieldType("判定区分", FieldType.fieldTypes._CHARACTER, True,
                             False, "判定区分")

    Public Shared ReadOnly 送信区分 As New FieldType("送信区分", FieldType.fieldTypes._CHARACTER, True,
                             False, "送信区分")

    Public Shared ReadOnly 最終更新日時 As New FieldType("最終更新日時", FieldType.fieldTypes._TIMESTAMP, False,
                             False, "最終更新日時")

    Public Shared ReadOnly 最終更新者 As New FieldType("最終更新者", FieldType.fieldTypes._INTEGER, False,
                             False, "最終更新者")

End Class

End Namespace
