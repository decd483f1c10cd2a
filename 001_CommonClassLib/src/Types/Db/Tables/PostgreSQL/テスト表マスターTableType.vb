' Maps rows of the テスト表マスター table to a plain object and back. SetValue copies each column of a
' DataRow into the matching public field by passing the shared descriptor from
' テスト表マスターTableFieldsType to GetValue. ToFieldsValueList returns one FieldValueType per column in
' the same order.
Namespace Types.Db.Tables.PostgreSQL

Public Class テスト表マスターTableDataSetType
    Inherits DataSet

    ''' <summary>
    ''' Leaves 表id at 0 and the two String fields at Nothing, so an empty object can be created and
    ''' then filled by SetValue.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal 表id As Integer,
        ByVal ソ As String,
        ByVal 噂貼圭 As String)

        Me.New()
        Me.表id = 表id
        Me.ソ = ソ
        Me.噂貼圭 = 噂貼圭
    End Sub

    Public 表id As Integer
    Public ソ As String
    Public 噂貼圭 As String

    Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)

        Me.表id = GetValue(valueSet, テスト表マスターTableFieldsType.表id)
        Me.ソ = GetValue(valueSet, テスト表マスターTableFieldsType.ソ)
        Me.噂貼圭 = GetValue(valueSet, テスト表マスターTableFieldsType.噂貼圭)

    End Sub

    Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
        Dim retObj As New List(Of FieldValueType)
        With retObj
            .Add(New FieldValueType(テスト表マスターTableFieldsType.表id, Me.表id))
            .Add(New FieldValueType(テスト表マスターTableFieldsType.ソ, Me.ソ))
            .Add(New FieldValueType(テスト表マスターTableFieldsType.噂貼圭, Me.噂貼圭))
        End With
        Return retObj
    End Function
End Class


Public Class テスト表マスターTableFieldsType
    Implements ITableFields
    ''' <summary>
    ''' Only 表id sets both flags.
    ''' </summary>
    Public Shared ReadOnly 表id As New FieldType("表id", FieldType.fieldTypes._INTEGER, True,
                             True, "表id")

    Public Shared ReadOnly ソ As New FieldType("ソ", FieldType.fieldTypes._CHARACTER, False,
                             False, "ソ")

    Public Shared ReadOnly 噂貼圭 As New FieldType("噂貼圭", FieldType.fieldTypes._CHARACTER, False,
                             False, "噂貼圭")

End Class


End Namespace
