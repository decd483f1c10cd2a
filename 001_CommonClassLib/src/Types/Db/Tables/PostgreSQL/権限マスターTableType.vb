' Carries one row of the 権限マスター table, keyed by the text 権限コード, with its last-update time and
' user. SetValue fills the members from a DataRow through the descriptors in
' 権限マスターTableFieldsType, and ToFieldsValueList returns them as descriptor-value pairs in the same
' order.
Option Explicit On
Option Infer Off

Namespace Types.Db.Tables.PostgreSQL
	''' <summary>
	''' 権限マスターTableのデータセット情報を格納するクラス
	''' </summary>
	Public Class 権限マスターTableDataSetType
		Inherits DataSet

		''' <summary>
		''' 権限コード
		''' </summary>
		Public 権限コード As String

		''' <summary>
		''' 権限名
		''' </summary>
		Public 権限名 As String

		''' <summary>
		''' 最終更新日時
		''' </summary>
		Public 最終更新日時 As System.Nullable(Of Date)

		''' <summary>
		''' 最終更新者
		''' </summary>
		Public 最終更新者 As System.Nullable(Of Integer)

		''' <summary>
		''' コンストラクタ
		''' </summary>
		Public Sub New()

		End Sub

		''' <summary>
		''' コンストラクタ
		''' </summary>
		Public Sub New(ByVal 権限コード As String, _
									 ByVal 権限名 As String, _
									 ByVal 最終更新日時 As System.Nullable(Of Date), _
									 ByVal 最終更新者 As System.Nullable(Of Integer))
			MyClass.New()
			' MyClass separates the member from the same-named parameter; without it the
			' assignment would target the parameter and the member would stay Nothing.
			MyClass.権限コード = 権限コード
			MyClass.権限名 = 権限名
			MyClass.最終更新日時 = 最終更新日時
			MyClass.最終更新者 = 最終更新者
		End Sub

		''' <summary>
		''' データセットに値を設定する
		''' </summary>
		''' <param name="valueSet">データセット</param>
		Public Overrides Sub SetValue(ByVal valueSet As DataRow)
			権限コード = CType(GetValue(valueSet, 権限マスターTableFieldsType.権限コード), String)
			権限名 = CType(GetValue(valueSet, 権限マスターTableFieldsType.権限名), String)
			最終更新日時 = CType(GetValue(valueSet, 権限マスターTableFieldsType.最終更新日時), System.Nullable(Of Date))
			最終更新者 = CType(GetValue(valueSet, 権限マスターTableFieldsType.最終更新者), System.Nullable(Of Integer))
		End Sub

		''' <summary>
		''' データセットを項目名-値で対になったオブジェクトのリストに変換する
		''' </summary>
		Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
			' Returns a fresh list on each call, ordered as the members are declared.
			Dim fieldsValueList As New List(Of FieldValueType)
			With fieldsValueList
				.Add(New FieldValueType(権限マスターTableFieldsType.権限コード, MyClass.権限コード))
				.Add(New FieldValueType(権限マスターTableFieldsType.権限名, MyClass.権限名))
				' Both update fields go out as Nullable values, so an object built with the
				' parameterless constructor passes empty values rather than a default date or 0.
				.Add(New FieldValueType(権限マスターTableFieldsType.最終更新日時, MyClass.最終更新日時))
				.Add(New FieldValueType(権限マスターTableFieldsType.最終更新者, MyClass.最終更新者))
			End With
			Return fieldsValueList
		End Function
	End Class

	''' <summary>
	''' 権限マスターTableのフィールド情報を格納するクラス
	''' </summary>
	Public Class 権限マスターTableFieldsType
		Implements ITableFields

		''' <summary>
		''' Only 権限コード has both flags True; the timestamp column uses the _TIMESTAMP kind to match
		''' the Nullable(Of Date) member.
		''' </summary>
		Public Shared ReadOnly 権限コード As New FieldType("権限コード", FieldType.fieldTypes._CHARACTER, True, True, "権限コード")
		Public Shared ReadOnly 権限名 As New FieldType("権限名", FieldType.fieldTypes._CHARACTER, False, False, "権限名")
		Public Shared ReadOnly 最終更新日時 As New FieldType("最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
		Public Shared ReadOnly 最終更新者 As New FieldType("最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")
	End Class

End Namespace
