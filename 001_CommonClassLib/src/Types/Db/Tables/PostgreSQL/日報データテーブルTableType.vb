' Holds one 日報 row as typed fields and maps it to and from a DataRow through the overridden
' SetValue and ToFieldsValueList. Each field is tied to its column by a shared FieldType in
' 日報データテーブルTableFieldsType. The same descriptor is used for both reading and writing, so the class
' and the descriptor list must gain or lose columns together. The mix of Nullable and plain types
' decides which columns can be held without a value.
Namespace Types.Db.Tables.PostgreSQL
    Public Class 日報データテーブルTableDataSetType
        Inherits DataSet
        ''' <summary>
        ''' Unlike 社員ID, 工程ID and 作業ID, this ID is Nullable, so an instance can exist before the row
        ''' has a 工数ID value.
        ''' </summary>
        Public 工数ID As Nullable(Of Integer)
        ''' <summary>
        ''' Plain Integer, so this field and the other plain Integer IDs always hold a number and
        ''' cannot mark a missing value the way the Nullable fields can.
        ''' </summary>
        Public 社員ID As Integer
        Public 作業指示書No As String
        Public 訪問ランクID As String
        Public 工程ID As Integer
        Public 作業ID As Integer
        Public 作業詳細ID As Nullable(Of Integer)
        Public 開始時刻 As Nullable(Of DateTime)
        Public 終了時刻 As Nullable(Of DateTime)
        Public 最終更新日時 As Nullable(Of DateTime) '最終更新日付 timestamp
        Public 最終更新者 As Nullable(Of Integer)

        Public Sub New()
        End Sub
        ''' <summary>
        ''' Takes every column positionally in declaration order. Because several arguments share a
        ''' type, swapping two of them at a call site still compiles, so keep call sites in this
        ''' order.
        ''' </summary>
        Public Sub New(ByVal 工数ID As Nullable(Of Integer), _
                       ByVal 社員ID As Integer, _
                       ByVal 作業指示書No As String, _
                       ByVal 訪問ランクID As String, _
                       ByVal 工程ID As Integer, _
                       ByVal 作業ID As Integer, _
                       ByVal 作業詳細ID As Nullable(Of Integer), _
                       ByVal 開始時刻 As Nullable(Of DateTime), _
                       ByVal 終了時刻 As Nullable(Of DateTime), _
                       ByVal 最終更新日時 As Nullable(Of DateTime), _
                       ByVal 最終更新者 As Nullable(Of Integer))
            Me.New()
            Me.工数ID = 工数ID
            Me.社員ID = 社員ID
            Me.作業指示書No = 作業指示書No
            Me.訪問ランクID = 訪問ランクID
            Me.工程ID = 工程ID
            Me.作業ID = 作業ID
            Me.作業詳細ID = 作業詳細ID
            Me.開始時刻 = 開始時刻
            Me.終了時刻 = 終了時刻
            Me.最終更新日時 = 最終更新日時
            Me.最終更新者 = 最終更新者
        End Sub

        ''' <summary>
        ''' Each assignment relies on implicit conversion of GetValue's result to the field's
        ''' declared type. A Nullable field can take a missing value, while the plain Integer fields
        ''' need a number from the row.
        ''' </summary>
        Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)
            Me.工数ID = GetValue(valueSet, 日報データテーブルTableFieldsType.工数ID)
            Me.社員ID = GetValue(valueSet, 日報データテーブルTableFieldsType.社員ID)
            Me.作業指示書No = GetValue(valueSet, 日報データテーブルTableFieldsType.作業指示書No)
            Me.訪問ランクID = GetValue(valueSet, 日報データテーブルTableFieldsType.訪問ランクID)
            Me.工程ID = GetValue(valueSet, 日報データテーブルTableFieldsType.工程ID)
            Me.作業ID = GetValue(valueSet, 日報データテーブルTableFieldsType.作業ID)
            Me.作業詳細ID = GetValue(valueSet, 日報データテーブルTableFieldsType.作業詳細ID)
            Me.開始時刻 = GetValue(valueSet, 日報データテーブルTableFieldsType.開始時刻)
            Me.終了時刻 = GetValue(valueSet, 日報データテーブルTableFieldsType.終了時刻)
            Me.最終更新日時 = GetValue(valueSet, 日報データテーブルTableFieldsType.最終更新日時)
            Me.最終更新者 = GetValue(valueSet, 日報データテーブルTableFieldsType.最終更新者)
        End Sub

        ''' <summary>
        ''' Emits one pair per column in the same order as SetValue reads them. The pair for 最終更新日時
        ''' uses the descriptor whose column string is 最終更新日付, not the field name.
        ''' </summary>
        Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
            Dim results As New List(Of FieldValueType)
            With results
                .Add(New FieldValueType(日報データテーブルTableFieldsType.工数ID, 工数ID))
                .Add(New FieldValueType(日報データテーブルTableFieldsType.社員ID, 社員ID))
                .Add(New FieldValueType(日報データテーブルTableFieldsType.作業指示書No, 作業指示書No))
                .Add(New FieldValueType(日報データテーブルTableFieldsType.訪問ランクID, 訪問ランクID))
                .Add(New FieldValueType(日報データテーブルTableFieldsType.工程ID, 工程ID))
                .Add(New FieldValueType(日報データテーブルTableFieldsType.作業ID, 作業ID))
                .Add(New FieldValueType(日報データテーブルTableFieldsType.作業詳細ID, 作業詳細ID))
                .Add(New FieldValueType(日報データテーブルTableFieldsType.開始時刻, 開始時刻))
                .Add(New FieldValueType(日報データテーブルTableFieldsType.終了時刻, 終了時刻))
                .Add(New FieldValueType(日報データテーブルTableFieldsType.最終更新日時, 最終更新日時))
                .Add(New FieldValueType(日報データテーブルTableFieldsType.最終更新者, 最終更新者))
            End With
            Return results
        End Function
    End Class

    ''' <summary>
    ''' 日報データテーブルのフィールド定義クラス
    ''' </summary>
    Public Class 日報データテーブルTableFieldsType
        Implements ITableFields

        ''' <summary>
        ''' The first flag is set on the four Integer ID columns. The second flag is set only here,
        ''' on 工数ID.
        ''' </summary>
        Public Shared ReadOnly 工数ID As New FieldType("工数id", FieldType.fieldTypes._INTEGER, True, True, "工数ID")
        Public Shared ReadOnly 社員ID As New FieldType("社員id", FieldType.fieldTypes._INTEGER, True, False, "社員ID")
        Public Shared ReadOnly 作業指示書No As New FieldType("作業指示書no", FieldType.fieldTypes._CHARACTER, False, False, "作業指示書No")
        Public Shared ReadOnly 訪問ランクID As New FieldType("訪問ランクid", FieldType.fieldTypes._CHARACTER, False, False, "訪問ランクID")
        Public Shared ReadOnly 工程ID As New FieldType("工程id", FieldType.fieldTypes._INTEGER, True, False, "工程ID")
        Public Shared ReadOnly 作業ID As New FieldType("作業id", FieldType.fieldTypes._INTEGER, True, False, "作業ID")
        Public Shared ReadOnly 作業詳細ID As New FieldType("作業詳細id", FieldType.fieldTypes._INTEGER, False, False, "作業詳細ID")
        Public Shared ReadOnly 開始時刻 As New FieldType("開始時刻", FieldType.fieldTypes._TIMESTAMP, False, False, "開始時刻")
        Public Shared ReadOnly 終了時刻 As New FieldType("終了時刻", FieldType.fieldTypes._TIMESTAMP, False, False, "終了時刻")
        ''' <summary>
        ''' The column string differs from the member name here, unlike the other descriptors in
        ''' these files. Code that looks up this column by name must use 最終更新日付.
        ''' </summary>
        Public Shared ReadOnly 最終更新日時 As New FieldType("最終更新日付", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
        Public Shared ReadOnly 最終更新者 As New FieldType("最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")

    End Class
End Namespace
