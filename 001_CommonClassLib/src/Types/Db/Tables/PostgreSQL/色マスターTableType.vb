' Carries one row of the 色マスター table: a text key 色ID, a 色名, a 区分コード and the last-update pair.
' SetValue reads them from a DataRow through the descriptors in 色マスターTableFieldsType, and
' ToFieldsValueList hands them back as descriptor-value pairs in the same order.
Option Explicit On
Option Infer Off

Namespace Types.Db.Tables.PostgreSQL
	''' <summary>
	''' 色マスターテーブルのデータセット情報を格納するクラス
	''' </summary>
	Public Class 色マスターTableDataSetType
		Inherits DataSet

#Region " フィールド型定義 "

		''' <summary>
		''' 色ID(Not Null)
		''' </summary>
		Public 色ID As String

		''' <summary>
		''' 色名(Not Null)
		''' </summary>
		Public 色名 As String

		''' <summary>
		''' 区分コード(Not Null)
		''' </summary>
		Public 区分コード As String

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
		Public Sub New(ByVal 色ID As String, _
									 ByVal 色名 As String, _
									 ByVal 区分コード As String, _
									 ByVal 最終更新日時 As System.Nullable(Of Date), _
									 ByVal 最終更新者 As System.Nullable(Of Integer))
			' Starts from the parameterless constructor, then copies each argument.
			MyClass.New()
			' MyClass picks the member over the same-named parameter; a bare assignment would
			' leave the member Nothing.
			MyClass.色ID = 色ID
			MyClass.色名 = 色名
			MyClass.区分コード = 区分コード
			MyClass.最終更新日時 = 最終更新日時
			MyClass.最終更新者 = 最終更新者
		End Sub

		''' <summary>
		''' データセットに値を設定する
		''' </summary>
		''' <param name="valueSet">データセット</param>
		Public Overrides Sub SetValue(ByVal valueSet As DataRow)
			色ID = CType(GetValue(valueSet, 色マスターTableFieldsType.色ID), String)
			色名 = CType(GetValue(valueSet, 色マスターTableFieldsType.色名), String)
			区分コード = CType(GetValue(valueSet, 色マスターTableFieldsType.区分コード), String)
			最終更新日時 = CType(GetValue(valueSet, 色マスターTableFieldsType.最終更新日時), System.Nullable(Of Date))
			最終更新者 = CType(GetValue(valueSet, 色マスターTableFieldsType.最終更新者), System.Nullable(Of Integer))
		End Sub

		''' <summary>
		''' データセットを項目名-値で対になったオブジェクトのリストに変換する
		''' </summary>
		Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
			' A fresh list per call, ordered as the members are declared.
			Dim fieldsValueList As New List(Of FieldValueType)
			With fieldsValueList
				.Add(New FieldValueType(色マスターTableFieldsType.色ID, MyClass.色ID))
				.Add(New FieldValueType(色マスターTableFieldsType.色名, MyClass.色名))
				.Add(New FieldValueType(色マスターTableFieldsType.区分コード, MyClass.区分コード))
				' The update time and user are Nullable, so an object built without them passes
				' empty values rather than a default date or 0.
				.Add(New FieldValueType(色マスターTableFieldsType.最終更新日時, MyClass.最終更新日時))
				.Add(New FieldValueType(色マスターTableFieldsType.最終更新者, MyClass.最終更新者))
			End With
			Return fieldsValueList
		End Function

	End Class

	''' <summary>
	''' 色マスターテーブルのフィールド情報を格納するクラス
	''' </summary>
	Public Class 色マスターTableFieldsType
		Implements ITableFields

		''' <summary>
		''' Only 色ID has both flags True; 色名 and 区分コード share the first flag with it, the three
		''' members marked Not Null, while the update columns are False, False.
		''' </summary>
		Public Shared ReadOnly 色ID As New FieldType("色id", FieldType.fieldTypes._CHARACTER, True, True, "色ID")
		Public Shared ReadOnly 色名 As New FieldType("色名", FieldType.fieldTypes._CHARACTER, True, False, "色名")
		Public Shared ReadOnly 区分コード As New FieldType("区分コード", FieldType.fieldTypes._CHARACTER, True, False, "区分コード")
		Public Shared ReadOnly 最終更新日時 As New FieldType("最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
		Public Shared ReadOnly 最終更新者 As New FieldType("最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")
	End Class

End Namespace
