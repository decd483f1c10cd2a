' Maps rows of the 作業予定設定テーブル table to a plain object and back. SetValue copies every column of a
' DataRow into its public field through GetValue and the shared descriptors of
' 作業予定設定テーブルTableFieldsType. ToFieldsValueList returns the same seven descriptors paired with
' current values, in declaration order. Changing the column set means editing the constructor, the
' fields, both methods and the descriptor class together.
Namespace Types.Db.Tables.PostgreSQL


Public Class 作業予定設定テーブルTableDataSetType
    Inherits DataSet

    Public Sub New()

    End Sub

    Public Sub New(ByVal 社員ID As Integer,
        ByVal SEQ As Integer,
        ByVal 工程ID As Integer,
        ByVal 作業ID As Integer,
        ByVal 作業詳細ID As System.Nullable(Of Integer),
        ByVal 作業指示書No As String,
        ByVal 訪問ランクID As String)

        Me.New()
        Me.社員ID = 社員ID
        Me.SEQ = SEQ
        Me.工程ID = 工程ID
        Me.作業ID = 作業ID
        Me.作業詳細ID = 作業詳細ID
        Me.作業指示書No = 作業指示書No
        Me.訪問ランクID = 訪問ランクID
    End Sub

    Public 社員ID As Integer
    Public SEQ As Integer
    Public 工程ID As Integer
    Public 作業ID As Integer
    ''' <summary>
    ''' 作業詳細ID is the only Nullable field, so it alone can carry an absent value; the other Integer
    ''' fields store 0 when Nothing is assigned.
    ''' </summary>
    Public 作業詳細ID As System.Nullable(Of Integer)
    Public 作業指示書No As String
    Public 訪問ランクID As String

    Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)

        Me.社員ID = GetValue(valueSet, 作業予定設定テーブルTableFieldsType.社員ID)
        Me.SEQ = GetValue(valueSet, 作業予定設定テーブルTableFieldsType.SEQ)
        Me.工程ID = GetValue(valueSet, 作業予定設定テーブルTableFieldsType.工程ID)
        Me.作業ID = GetValue(valueSet, 作業予定設定テーブルTableFieldsType.作業ID)
        Me.作業詳細ID = GetValue(valueSet, 作業予定設定テーブルTableFieldsType.作業詳細ID)
        Me.作業指示書No = GetValue(valueSet, 作業予定設定テーブルTableFieldsType.作業指示書No)
        Me.訪問ランクID = GetValue(valueSet, 作業予定設定テーブルTableFieldsType.訪問ランクID)

    End Sub

    Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
        Dim retObj As New List(Of FieldValueType)
        With retObj
            .Add(New FieldValueType(作業予定設定テーブルTableFieldsType.社員ID, Me.社員ID))
            .Add(New FieldValueType(作業予定設定テーブルTableFieldsType.SEQ, Me.SEQ))
            .Add(New FieldValueType(作業予定設定テーブルTableFieldsType.工程ID, Me.工程ID))
            .Add(New FieldValueType(作業予定設定テーブルTableFieldsType.作業ID, Me.作業ID))
            .Add(New FieldValueType(作業予定設定テーブルTableFieldsType.作業詳細ID, Me.作業詳細ID))
            .Add(New FieldValueType(作業予定設定テーブルTableFieldsType.作業指示書No, Me.作業指示書No))
            .Add(New FieldValueType(作業予定設定テーブルTableFieldsType.訪問ランクID, Me.訪問ランクID))
        End With
        Return retObj
    End Function
End Class


Public Class 作業予定設定テーブルTableFieldsType
    Implements ITableFields
    Public Shared ReadOnly 社員ID As New FieldType("社員id", FieldType.fieldTypes._INTEGER, True,
                             True, "社員ID")

    ''' <summary>
    ''' The id columns keep upper case in their last string, but both strings here are "seq" while
    ''' the field is named SEQ. 社員ID and SEQ are the only columns in this class with both flags set.
    ''' </summary>
    Public Shared ReadOnly SEQ As New FieldType("seq", FieldType.fieldTypes._INTEGER, True,
                             True, "seq")

    ''' <summary>
    ''' 工程ID and 作業ID set only the first flag here, whereas 作業マスターTableFieldsType sets both flags
    ''' for the same two columns.
    ''' </summary>
    Public Shared ReadOnly 工程ID As New FieldType("工程id", FieldType.fieldTypes._INTEGER, True,
                             False, "工程ID")

    Public Shared ReadOnly 作業ID As New FieldType("作業id", FieldType.fieldTypes._INTEGER, True,
                             False, "作業ID")

    Public Shared ReadOnly 作業詳細ID As New FieldType("作業詳細id", FieldType.fieldTypes._INTEGER, False,
                             False, "作業詳細ID")

    Public Shared ReadOnly 作業指示書No As New FieldType("作業指示書no", FieldType.fieldTypes._CHARACTER, False,
                             False, "作業指示書No")

    Public Shared ReadOnly 訪問ランクID As New FieldType("訪問ランクid", FieldType.fieldTypes._CHARACTER, False,
                             False, "訪問ランクID")

End Class

End Namespace
