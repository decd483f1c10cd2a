' Maps one row of the 納入方法マスター table, keyed by the text 納入方法ID, to typed members and back:
' SetValue reads the row through the descriptors in 納入方法マスターTableFieldsType, and ToFieldsValueList
' returns descriptor-value pairs in declaration order.
Option Explicit On
Option Infer Off

Namespace Types.Db.Tables.PostgreSQL
	''' <summary>
	''' 納入方法マスターテーブルのデータセット情報を格納するクラス
	''' </summary>
	Public Class 納入方法マスターTableDataSetType
		Inherits DataSet

#Region " フィールド型定義 "

		''' <summary>
		''' 納入方法ID(Not Null)
		''' </summary>
		Public 納入方法ID As String

		''' <summary>
		''' 納入方法名
		''' </summary>
		Public 納入方法名 As String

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
		Public Sub New(ByVal 納入方法ID As String, _
									 ByVal 納入方法名 As String, _
									 ByVal 最終更新日時 As System.Nullable(Of Date), _
									 ByVal 最終更新者 As System.Nullable(Of Integer))
			' Runs the parameterless constructor before copying the arguments.
			MyClass.New()
			' MyClass is required because the parameters shadow the members of the same names.
			MyClass.納入方法ID = 納入方法ID
			MyClass.納入方法名 = 納入方法名
			MyClass.最終更新日時 = 最終更新日時
			MyClass.最終更新者 = 最終更新者
		End Sub

		''' <summary>
		''' データセットに値を設定する
		''' </summary>
		''' <param name="valueSet">データセット</param>
		Public Overrides Sub SetValue(ByVal valueSet As DataRow)
			納入方法ID = CType(GetValue(valueSet, 納入方法マスターTableFieldsType.納入方法ID), String)
			納入方法名 = CType(GetValue(valueSet, 納入方法マスターTableFieldsType.納入方法名), String)
			最終更新日時 = CType(GetValue(valueSet, 納入方法マスターTableFieldsType.最終更新日時), System.Nullable(Of Date))
			最終更新者 = CType(GetValue(valueSet, 納入方法マスターTableFieldsType.最終更新者), System.Nullable(Of Integer))
		End Sub

		''' <summary>
		''' データセットを項目名-値で対になったオブジェクトのリストに変換する
		''' </summary>
		Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
			' Returns a new list each call; the Nullable update fields stay empty when unset.
			Dim fieldsValueList As New List(Of FieldValueType)
			With fieldsValueList
				.Add(New FieldValueType(納入方法マスターTableFieldsType.納入方法ID, MyClass.納入方法ID))
				.Add(New FieldValueType(納入方法マスターTableFieldsType.納入方法名, MyClass.納入方法名))
				.Add(New FieldValueType(納入方法マスターTableFieldsType.最終更新日時, MyClass.最終更新日時))
				.Add(New FieldValueType(納入方法マスターTableFieldsType.最終更新者, MyClass.最終更新者))
			End With
			Return fieldsValueList
		End Function

	End Class

	''' <summary>
	''' 納入方法マスターテーブルのフィールド情報を格納するクラス
	''' </summary>
	Public Class 納入方法マスターTableFieldsType
		Implements ITableFields

		''' <summary>
		''' Only 納入方法ID has both flags True.
		''' </summary>
		Public Shared ReadOnly 納入方法ID As New FieldType("納入方法id", FieldType.fieldTypes._CHARACTER, True, True, "納入方法ID")
		''' <summary>
		''' The column text is 納入方法 without the 名 suffix, while the member and the last argument are
		''' 納入方法名, so the column text and the member name differ here and renaming one does not
		''' rename the other.
		''' </summary>
		Public Shared ReadOnly 納入方法名 As New FieldType("納入方法", FieldType.fieldTypes._CHARACTER, False, False, "納入方法名")
		Public Shared ReadOnly 最終更新日時 As New FieldType("最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
		Public Shared ReadOnly 最終更新者 As New FieldType("最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")
	End Class

End Namespace
