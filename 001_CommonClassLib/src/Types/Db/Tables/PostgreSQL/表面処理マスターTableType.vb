' Maps one row of the 表面処理マスター table, keyed by the text 表面処理ID, to typed members and back through
' the descriptors in 表面処理マスターTableFieldsType: SetValue fills the members from a DataRow, and
' ToFieldsValueList returns them as descriptor-value pairs in the same order.
Option Explicit On
Option Infer Off

Namespace Types.Db.Tables.PostgreSQL
	''' <summary>
	''' 表面処理マスターテーブルのデータセット情報を格納するクラス
	''' </summary>
	Public Class 表面処理マスターTableDataSetType
		Inherits DataSet

#Region " フィールド型定義 "

		''' <summary>
		''' 表面処理ID(Not Null)
		''' </summary>
		Public 表面処理ID As String

		''' <summary>
		''' 表面処理名
		''' </summary>
		Public 表面処理名 As String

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
		Public Sub New(ByVal 表面処理ID As String, _
									 ByVal 表面処理名 As String, _
									 ByVal 最終更新日時 As System.Nullable(Of Date), _
									 ByVal 最終更新者 As System.Nullable(Of Integer))
			' Chains to the parameterless constructor before the arguments are copied.
			MyClass.New()
			' MyClass is needed because the parameters shadow the members; without it each line
			' would assign a parameter to itself.
			MyClass.表面処理ID = 表面処理ID
			MyClass.表面処理名 = 表面処理名
			MyClass.最終更新日時 = 最終更新日時
			MyClass.最終更新者 = 最終更新者
		End Sub

		''' <summary>
		''' データセットに値を設定する
		''' </summary>
		''' <param name="valueSet">データセット</param>
		Public Overrides Sub SetValue(ByVal valueSet As DataRow)
			表面処理ID = CType(GetValue(valueSet, 表面処理マスターTableFieldsType.表面処理ID), String)
			表面処理名 = CType(GetValue(valueSet, 表面処理マスターTableFieldsType.表面処理名), String)
			最終更新日時 = CType(GetValue(valueSet, 表面処理マスターTableFieldsType.最終更新日時), System.Nullable(Of Date))
			最終更新者 = CType(GetValue(valueSet, 表面処理マスターTableFieldsType.最終更新者), System.Nullable(Of Integer))
		End Sub

		''' <summary>
		''' データセットを項目名-値で対になったオブジェクトのリストに変換する
		''' </summary>
		Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
			' A new list each call, in declaration order; the Nullable update fields go out empty
			' when unset.
			Dim fieldsValueList As New List(Of FieldValueType)
			With fieldsValueList
				.Add(New FieldValueType(表面処理マスターTableFieldsType.表面処理ID, MyClass.表面処理ID))
				.Add(New FieldValueType(表面処理マスターTableFieldsType.表面処理名, MyClass.表面処理名))
				.Add(New FieldValueType(表面処理マスターTableFieldsType.最終更新日時, MyClass.最終更新日時))
				.Add(New FieldValueType(表面処理マスターTableFieldsType.最終更新者, MyClass.最終更新者))
			End With
			Return fieldsValueList
		End Function
	End Class

	''' <summary>
	''' 表面処理マスターテーブルのフィールド情報を格納するクラス
	''' </summary>
	Public Class 表面処理マスターTableFieldsType
		Implements ITableFields

		''' <summary>
		''' Only 表面処理ID has both flags True; its column text uses a lower-case id, unlike the member
		''' name.
		''' </summary>
		Public Shared ReadOnly 表面処理ID As New FieldType("表面処理id", FieldType.fieldTypes._CHARACTER, True, True, "表面処理ID")
		Public Shared ReadOnly 表面処理名 As New FieldType("表面処理名", FieldType.fieldTypes._CHARACTER, False, False, "表面処理名")
		''' <summary>
		''' The update time column is _TIMESTAMP, read into a Nullable(Of Date).
		''' </summary>
		Public Shared ReadOnly 最終更新日時 As New FieldType("最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
		Public Shared ReadOnly 最終更新者 As New FieldType("最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")
	End Class

End Namespace
