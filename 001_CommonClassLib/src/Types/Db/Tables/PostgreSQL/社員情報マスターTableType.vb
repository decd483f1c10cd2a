' Holds one row of the 社員情報マスター table: the 社員ID key, the login password, a 権限コード, five optional
' integer 工程設定 slots, five text 作業指示書設定 slots and the last-update pair. Rows come in through
' SetValue, which reads each column by its descriptor in 社員情報マスターTableFieldsType, and go out
' through ToFieldsValueList, which pairs the same descriptors with the current values. The
' numbered slots are separate members and separate columns, so nothing loops over them; adding a
' sixth slot means a new member, constructor parameter, SetValue line, list entry and descriptor.
Option Explicit On
Option Infer Off

Namespace Types.Db.Tables.PostgreSQL
	''' <summary>
	''' 社員情報マスターテーブルのデータセット情報を格納するクラス
	''' </summary>
	Public Class 社員情報マスターTableDataSetType
		Inherits DataSet

#Region " フィールド型定義 "

		''' <summary>
		''' 社員ID(Not Null)
		''' </summary>
		Public 社員ID As Integer

		''' <summary>
		''' ログインパスワード(Not Null)
		''' </summary>
		Public ログインパスワード As String

		''' <summary>
		''' 権限コード
		''' </summary>
		Public 権限コード As String

		''' <summary>
		''' 工程設定1
		''' </summary>
		Public 工程設定1 As System.Nullable(Of Integer)

		''' <summary>
		''' 工程設定2
		''' </summary>
		Public 工程設定2 As System.Nullable(Of Integer)

		''' <summary>
		''' 工程設定3
		''' </summary>
		Public 工程設定3 As System.Nullable(Of Integer)

		''' <summary>
		''' 工程設定4
		''' </summary>
		Public 工程設定4 As System.Nullable(Of Integer)

		''' <summary>
		''' 工程設定5
		''' </summary>
		Public 工程設定5 As System.Nullable(Of Integer)

		''' <summary>
		''' 作業指示書設定1
		''' </summary>
		Public 作業指示書設定1 As String

		''' <summary>
		''' 作業指示書設定2
		''' </summary>
		Public 作業指示書設定2 As String

		''' <summary>
		''' 作業指示書設定3
		''' </summary>
		Public 作業指示書設定3 As String

		''' <summary>
		''' 作業指示書設定4
		''' </summary>
		Public 作業指示書設定4 As String

		''' <summary>
		''' 作業指示書設定5
		''' </summary>
		Public 作業指示書設定5 As String

		''' <summary>
		''' 最終更新日時
		''' </summary>
		Public 最終更新日時 As System.Nullable(Of Date)

		''' <summary>
		''' 最終更新者
		''' </summary>
		Public 最終更新者 As System.Nullable(Of Integer)

#End Region

		''' <summary>
		''' コンストラクタ
		''' </summary>
		Public Sub New()

		End Sub

		''' <summary>
		''' コンストラクタ
		''' </summary>
		Public Sub New(ByVal 社員ID As Integer, _
									 ByVal ログインパスワード As String, _
									 ByVal 権限コード As String, _
									 ByVal 工程設定1 As System.Nullable(Of Integer), _
									 ByVal 工程設定2 As System.Nullable(Of Integer), _
									 ByVal 工程設定3 As System.Nullable(Of Integer), _
									 ByVal 工程設定4 As System.Nullable(Of Integer), _
									 ByVal 工程設定5 As System.Nullable(Of Integer), _
									 ByVal 作業指示書設定1 As String, _
									 ByVal 作業指示書設定2 As String, _
									 ByVal 作業指示書設定3 As String, _
									 ByVal 作業指示書設定4 As String, _
									 ByVal 作業指示書設定5 As String, _
									 ByVal 最終更新日時 As System.Nullable(Of Date), _
									 ByVal 最終更新者 As System.Nullable(Of Integer))
			' Calls the parameterless constructor first so both construction paths start from the
			' same state.
			MyClass.New()
			' MyClass distinguishes each member from the identically named parameter; without it
			' the member would keep its default, 0 for 社員ID and Nothing for the rest.
			MyClass.社員ID = 社員ID
			MyClass.ログインパスワード = ログインパスワード
			' 権限コード is a String, the same type as the key of the 権限マスター row type, though nothing
			' in this class checks that the code exists there.
			MyClass.権限コード = 権限コード
			' The five 工程設定 arguments are taken in numeric order; since all five share one type,
			' swapping two of them at a call site still compiles and silently stores them in the
			' wrong slots.
			MyClass.工程設定1 = 工程設定1
			MyClass.工程設定2 = 工程設定2
			MyClass.工程設定3 = 工程設定3
			MyClass.工程設定4 = 工程設定4
			MyClass.工程設定5 = 工程設定5
			' The same holds for the five 作業指示書設定 strings: their order at the call site alone
			' decides which slot each value lands in.
			MyClass.作業指示書設定1 = 作業指示書設定1
			MyClass.作業指示書設定2 = 作業指示書設定2
			MyClass.作業指示書設定3 = 作業指示書設定3
			MyClass.作業指示書設定4 = 作業指示書設定4
			MyClass.作業指示書設定5 = 作業指示書設定5
			MyClass.最終更新日時 = 最終更新日時
			MyClass.最終更新者 = 最終更新者
		End Sub

		''' <summary>
		''' データセットに値を設定する
		''' </summary>
		''' <param name="valueSet">データセット</param>
		Public Overrides Sub SetValue(ByVal valueSet As DataRow)
			社員ID = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.社員ID), Integer)
			ログインパスワード = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.ログインパスワード), String)
			権限コード = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.権限コード), String)
			工程設定1 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.工程設定1), System.Nullable(Of Integer))
			工程設定2 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.工程設定2), System.Nullable(Of Integer))
			工程設定3 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.工程設定3), System.Nullable(Of Integer))
			工程設定4 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.工程設定4), System.Nullable(Of Integer))
			工程設定5 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.工程設定5), System.Nullable(Of Integer))
			作業指示書設定1 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.作業指示書設定1), String)
			作業指示書設定2 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.作業指示書設定2), String)
			作業指示書設定3 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.作業指示書設定3), String)
			作業指示書設定4 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.作業指示書設定4), String)
			作業指示書設定5 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.作業指示書設定5), String)
			最終更新日時 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.最終更新日時), System.Nullable(Of Date))
			最終更新者 = CType(GetValue(valueSet, 社員情報マスターTableFieldsType.最終更新者), System.Nullable(Of Integer))
		End Sub

		''' <summary>
		''' データセットを項目名-値で対になったオブジェクトのリストに変換する
		''' </summary>
		Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
			' A new list on every call; the pairs appear in declaration order, and ログインパスワード is
			' included in it like any other column.
			Dim fieldsValueList As New List(Of FieldValueType)
			With fieldsValueList
				.Add(New FieldValueType(社員情報マスターTableFieldsType.社員ID, MyClass.社員ID))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.ログインパスワード, MyClass.ログインパスワード))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.権限コード, MyClass.権限コード))
				' Each 工程設定 slot is passed as a Nullable(Of Integer), so an unset slot stays empty
				' instead of reading as 0.
				.Add(New FieldValueType(社員情報マスターTableFieldsType.工程設定1, MyClass.工程設定1))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.工程設定2, MyClass.工程設定2))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.工程設定3, MyClass.工程設定3))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.工程設定4, MyClass.工程設定4))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.工程設定5, MyClass.工程設定5))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.作業指示書設定1, MyClass.作業指示書設定1))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.作業指示書設定2, MyClass.作業指示書設定2))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.作業指示書設定3, MyClass.作業指示書設定3))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.作業指示書設定4, MyClass.作業指示書設定4))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.作業指示書設定5, MyClass.作業指示書設定5))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.最終更新日時, MyClass.最終更新日時))
				.Add(New FieldValueType(社員情報マスターTableFieldsType.最終更新者, MyClass.最終更新者))
			End With
			Return fieldsValueList
		End Function

	End Class

	''' <summary>
	''' 社員情報マスターテーブルのフィールド情報を格納するクラス
	''' </summary>
	Public Class 社員情報マスターTableFieldsType
		Implements ITableFields

		''' <summary>
		''' Only 社員ID has both flags True; ログインパスワード is the one other column with the first flag
		''' True, matching the two members marked Not Null.
		''' </summary>
		Public Shared ReadOnly 社員ID As New FieldType("社員id", FieldType.fieldTypes._INTEGER, True, True, "社員ID")
		Public Shared ReadOnly ログインパスワード As New FieldType("ログインパスワード", FieldType.fieldTypes._CHARACTER, True, False, "ログインパスワード")
		Public Shared ReadOnly 権限コード As New FieldType("権限コード", FieldType.fieldTypes._CHARACTER, False, False, "権限コード")
		''' <summary>
		''' The 工程設定 columns are _INTEGER and the 作業指示書設定 columns are _CHARACTER, matching the
		''' Nullable(Of Integer) and String members they fill.
		''' </summary>
		Public Shared ReadOnly 工程設定1 As New FieldType("工程設定1", FieldType.fieldTypes._INTEGER, False, False, "工程設定1")
		Public Shared ReadOnly 工程設定2 As New FieldType("工程設定2", FieldType.fieldTypes._INTEGER, False, False, "工程設定2")
		Public Shared ReadOnly 工程設定3 As New FieldType("工程設定3", FieldType.fieldTypes._INTEGER, False, False, "工程設定3")
		Public Shared ReadOnly 工程設定4 As New FieldType("工程設定4", FieldType.fieldTypes._INTEGER, False, False, "工程設定4")
		Public Shared ReadOnly 工程設定5 As New FieldType("工程設定5", FieldType.fieldTypes._INTEGER, False, False, "工程設定5")
		Public Shared ReadOnly 作業指示書設定1 As New FieldType("作業指示書設定1", FieldType.fieldTypes._CHARACTER, False, False, "作業指示書設定1")
		Public Shared ReadOnly 作業指示書設定2 As New FieldType("作業指示書設定2", FieldType.fieldTypes._CHARACTER, False, False, "作業指示書設定2")
		Public Shared ReadOnly 作業指示書設定3 As New FieldType("作業指示書設定3", FieldType.fieldTypes._CHARACTER, False, False, "作業指示書設定3")
		Public Shared ReadOnly 作業指示書設定4 As New FieldType("作業指示書設定4", FieldType.fieldTypes._CHARACTER, False, False, "作業指示書設定4")
		Public Shared ReadOnly 作業指示書設定5 As New FieldType("作業指示書設定5", FieldType.fieldTypes._CHARACTER, False, False, "作業指示書設定5")
		''' <summary>
		''' 最終更新日時 is a _TIMESTAMP column, read into a Nullable(Of Date).
		''' </summary>
		Public Shared ReadOnly 最終更新日時 As New FieldType("最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
		Public Shared ReadOnly 最終更新者 As New FieldType("最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")
	End Class

End Namespace
