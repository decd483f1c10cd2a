' Maps rows of the メーカーマスター table to a plain object and back. SetValue reads each column from a
' DataRow through GetValue, using the shared descriptors in メーカーマスターTableFieldsType.
' ToFieldsValueList pairs the same descriptors with the current field values in declaration order.
' A new column has to be added to the constructor, the fields, both methods and the descriptor
' class together; otherwise SetValue and ToFieldsValueList no longer cover the same columns.
Namespace Types.Db.Tables.PostgreSQL


Public Class メーカーマスターTableDataSetType
    Inherits DataSet

    Public Sub New()

    End Sub

    Public Sub New(ByVal 顧客ID As Integer,
        ByVal メーカーID As String,
        ByVal メーカー名 As String,
        ByVal メーカー部署 As String,
        ByVal 最終更新日時 As System.Nullable(Of DateTime),
        ByVal 最終更新者 As System.Nullable(Of Integer))

        Me.New()
        Me.顧客ID = 顧客ID
        Me.メーカーID = メーカーID
        Me.メーカー名 = メーカー名
        Me.メーカー部署 = メーカー部署
        Me.最終更新日時 = 最終更新日時
        Me.最終更新者 = 最終更新者
    End Sub

    Public 顧客ID As Integer
    Public メーカーID As String
    Public メーカー名 As String
    Public メーカー部署 As String
    ''' <summary>
    ''' 最終更新日時 and 最終更新者 are Nullable and can hold no value. 顧客ID is a plain Integer, so assigning
    ''' Nothing to it stores 0 rather than an absent value.
    ''' </summary>
    Public 最終更新日時 As System.Nullable(Of DateTime)
    Public 最終更新者 As System.Nullable(Of Integer)

    Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)

        Me.顧客ID = GetValue(valueSet, メーカーマスターTableFieldsType.顧客ID)
        Me.メーカーID = GetValue(valueSet, メーカーマスターTableFieldsType.メーカーID)
        Me.メーカー名 = GetValue(valueSet, メーカーマスターTableFieldsType.メーカー名)
        Me.メーカー部署 = GetValue(valueSet, メーカーマスターTableFieldsType.メーカー部署)
        Me.最終更新日時 = GetValue(valueSet, メーカーマスターTableFieldsType.最終更新日時)
        Me.最終更新者 = GetValue(valueSet, メーカーマスターTableFieldsType.最終更新者)

    End Sub

    Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
        Dim retObj As New List(Of FieldValueType)
        With retObj
            .Add(New FieldValueType(メーカーマスターTableFieldsType.顧客ID, Me.顧客ID))
            .Add(New FieldValueType(メーカーマスターTableFieldsType.メーカーID, Me.メーカーID))
            .Add(New FieldValueType(メーカーマスターTableFieldsType.メーカー名, Me.メーカー名))
            .Add(New FieldValueType(メーカーマスターTableFieldsType.メーカー部署, Me.メーカー部署))
            .Add(New FieldValueType(メーカーマスターTableFieldsType.最終更新日時, Me.最終更新日時))
            .Add(New FieldValueType(メーカーマスターTableFieldsType.最終更新者, Me.最終更新者))
        End With
        Return retObj
    End Function
End Class


Public Class メーカーマスターTableFieldsType
    Implements ITableFields
    ''' <summary>
    ''' The first string spells the suffix in lower case ("顧客id") while the last keeps "顧客ID";
    ''' unquoted PostgreSQL identifiers fold to lower case. 顧客ID and メーカーID are the only descriptors
    ''' here with both flags set.
    ''' </summary>
    Public Shared ReadOnly 顧客ID As New FieldType("顧客id", FieldType.fieldTypes._INTEGER, True,
                             True, "顧客ID")

    Public Shared ReadOnly メーカーID As New FieldType("メーカーid", FieldType.fieldTypes._CHARACTER, True,
                             True, "メーカーID")

    Public Shared ReadOnly メーカー名 As New FieldType("メーカー名", FieldType.fieldTypes._CHARACTER, False,
                             False, "メーカー名")

    Public Shared ReadOnly メーカー部署 As New FieldType("メーカー部署", FieldType.fieldTypes._CHARACTER, False,
                             False, "メーカー部署")

    Public Shared ReadOnly 最終更新日時 As New FieldType("最終更新日時", FieldType.fieldTypes._TIMESTAMP, False,
                             False, "最終更新日時")

    Public Shared ReadOnly 最終更新者 As New FieldType("最終更新者", FieldType.fieldTypes._INTEGER, False,
                             False, "最終更新者")

End Class

End Namespace
