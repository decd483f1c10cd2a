' Represents one row of the 社員マスター table: an integer 社員ID, three optional dates, the 社員番号 and
' descriptive text, and an optional チャージID. The parameterless constructor leaves every member at
' its default, and SetValue then fills them from a DataRow via GetValue and the shared descriptors
' in 社員マスターTableFieldsType. The full constructor sets the same members from arguments instead.
' ToFieldsValueList turns the current members back into descriptor-value pairs, so SetValue
' followed by ToFieldsValueList yields the row's values in declaration order.
Option Explicit On
Option Infer Off

Namespace Types.Db.Tables.PostgreSQL
	''' <summary>
	''' 社員マスターテーブルのデータセット情報を格納するクラス
	''' </summary>
	Public Class 社員マスターTableDataSetType
		Inherits DataSet

#Region " フィールド型定義 "

		''' <summary>
		''' 社員ID(Not Null)
		''' </summary>
		Public 社員ID As Integer

		''' <summary>
		''' 入社日
		''' </summary>
		Public 入社日 As System.Nullable(Of Date)

		''' <summary>
		''' 配属日
		''' </summary>
		Public 配属日 As System.Nullable(Of Date)

		''' <summary>
		''' 退社日
		''' </summary>
		Public 退社日 As System.Nullable(Of Date)

		''' <summary>
		''' 社員番号(Not Null)
		''' </summary>
		Public 社員番号 As String

		''' <summary>
		''' 部門名
		''' </summary>
		Public 部門名 As String

		''' <summary>
		''' 役職
		''' </summary>
		Public 役職 As String

		''' <summary>
		''' 性別
		''' </summary>
		Public 性別 As String

		''' <summary>
		''' 氏名
		''' </summary>
		Public 氏名 As String

		''' <summary>
		''' フリガナ
		''' </summary>
		Public フリガナ As String

		''' <summary>
		''' Name
		''' </summary>
		Public Name As String

		''' <summary>
		''' 備考
		''' </summary>
		Public 備考 As String

		''' <summary>
		''' チャージID
		''' </summary>
		Public チャージID As System.Nullable(Of Integer)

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
									 ByVal 入社日 As System.Nullable(Of Date), _
									 ByVal 配属日 As System.Nullable(Of Date), _
									 ByVal 退社日 As System.Nullable(Of Date), _
									 ByVal 社員番号 As String, _
									 ByVal 部門名 As String, _
									 ByVal 役職 As String, _
									 ByVal 性別 As String, _
									 ByVal 氏名 As String, _
									 ByVal フリガナ As String, _
									 ByVal Name As String, _
									 ByVal 備考 As String, _
									 ByVal チャージID As System.Nullable(Of Integer))
			' Chains to the parameterless constructor before copying the arguments.
			MyClass.New()
			' Every assignment uses MyClass because the parameters shadow the members; dropping it
			' would make each line a self-assignment of the parameter and leave the member at its
			' default.
			MyClass.社員ID = 社員ID
			MyClass.入社日 = 入社日
			MyClass.配属日 = 配属日
			MyClass.退社日 = 退社日
			MyClass.社員番号 = 社員番号
			MyClass.部門名 = 部門名
			MyClass.役職 = 役職
			MyClass.性別 = 性別
			MyClass.氏名 = 氏名
			MyClass.フリガナ = フリガナ
			MyClass.Name = Name
			MyClass.備考 = 備考
			MyClass.チャージID = チャージID
		End Sub

		''' <summary>
		''' データセットに値を設定する
		''' </summary>
		''' <param name="valueSet">データセット</param>
		Public Overrides Sub SetValue(ByVal valueSet As DataRow)
			社員ID = CType(GetValue(valueSet, 社員マスターTableFieldsType.社員ID), Integer)
			入社日 = CType(GetValue(valueSet, 社員マスターTableFieldsType.入社日), System.Nullable(Of Date))
			配属日 = CType(GetValue(valueSet, 社員マスターTableFieldsType.配属日), System.Nullable(Of Date))
			退社日 = CType(GetValue(valueSet, 社員マスターTableFieldsType.退社日), System.Nullable(Of Date))
			社員番号 = CType(GetValue(valueSet, 社員マスターTableFieldsType.社員番号), String)
			部門名 = CType(GetValue(valueSet, 社員マスターTableFieldsType.部門名), String)
			役職 = CType(GetValue(valueSet, 社員マスターTableFieldsType.役職), String)
			性別 = CType(GetValue(valueSet, 社員マスターTableFieldsType.性別), String)
			氏名 = CType(GetValue(valueSet, 社員マスターTableFieldsType.氏名), String)
			フリガナ = CType(GetValue(valueSet, 社員マスターTableFieldsType.フリガナ), String)
			' Name is read from the column spelled Name, the one column here in Latin letters; as
			' on the other lines, a Nothing result leaves a String or Nullable member empty, while
			' for the Integer 社員ID CType of Nothing yields 0.
			Name = CType(GetValue(valueSet, 社員マスターTableFieldsType.Name), String)
			備考 = CType(GetValue(valueSet, 社員マスターTableFieldsType.備考), String)
			チャージID = CType(GetValue(valueSet, 社員マスターTableFieldsType.チャージID), System.Nullable(Of Integer))
		End Sub

		''' <summary>
		''' データセットを項目名-値で対になったオブジェクトのリストに変換する
		''' </summary>
		Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
			' Builds a new list per call with one pair per member, in the order of the
			' declarations above.
			Dim fieldsValueList As New List(Of FieldValueType)
			With fieldsValueList
				.Add(New FieldValueType(社員マスターTableFieldsType.社員ID, MyClass.社員ID))
				' The three date members are passed as Nullable(Of Date), so an unknown 入社日, 配属日
				' or 退社日 stays empty rather than turning into the default value of Date.
				.Add(New FieldValueType(社員マスターTableFieldsType.入社日, MyClass.入社日))
				.Add(New FieldValueType(社員マスターTableFieldsType.配属日, MyClass.配属日))
				.Add(New FieldValueType(社員マスターTableFieldsType.退社日, MyClass.退社日))
				.Add(New FieldValueType(社員マスターTableFieldsType.社員番号, MyClass.社員番号))
				.Add(New FieldValueType(社員マスターTableFieldsType.部門名, MyClass.部門名))
				.Add(New FieldValueType(社員マスターTableFieldsType.役職, MyClass.役職))
				.Add(New FieldValueType(社員マスターTableFieldsType.性別, MyClass.性別))
				.Add(New FieldValueType(社員マスターTableFieldsType.氏名, MyClass.氏名))
				.Add(New FieldValueType(社員マスターTableFieldsType.フリガナ, MyClass.フリガナ))
				.Add(New FieldValueType(社員マスターTableFieldsType.Name, MyClass.Name))
				.Add(New FieldValueType(社員マスターTableFieldsType.備考, MyClass.備考))
				.Add(New FieldValueType(社員マスターTableFieldsType.チャージID, MyClass.チャージID))
			End With
			Return fieldsValueList
		End Function

	End Class

	''' <summary>
	''' 社員マスターテーブルのフィールド情報を格納するクラス
	''' </summary>
	Public Class 社員マスターTableFieldsType
		Implements ITableFields

		''' <summary>
		''' Only 社員ID has both flags True; 社員番号 shares the first flag with it, the two members
		''' marked Not Null, and the rest are False, False.
		''' </summary>
		Public Shared ReadOnly 社員ID As New FieldType("社員id", FieldType.fieldTypes._INTEGER, True, True, "社員ID")
		''' <summary>
		''' The date columns use the _TIMESTAMP kind, matching the Nullable(Of Date) members.
		''' </summary>
		Public Shared ReadOnly 入社日 As New FieldType("入社日", FieldType.fieldTypes._TIMESTAMP, False, False, "入社日")
		Public Shared ReadOnly 配属日 As New FieldType("配属日", FieldType.fieldTypes._TIMESTAMP, False, False, "配属日")
		Public Shared ReadOnly 退社日 As New FieldType("退社日", FieldType.fieldTypes._TIMESTAMP, False, False, "退社日")
		Public Shared ReadOnly 社員番号 As New FieldType("社員番号", FieldType.fieldTypes._CHARACTER, True, False, "社員番号")
		Public Shared ReadOnly 部門名 As New FieldType("部門名", FieldType.fieldTypes._CHARACTER, False, False, "部門名")
		Public Shared ReadOnly 役職 As New FieldType("役職", FieldType.fieldTypes._CHARACTER, False, False, "役職")
		Public Shared ReadOnly 性別 As New FieldType("性別", FieldType.fieldTypes._CHARACTER, False, False, "性別")
		Public Shared ReadOnly 氏名 As New FieldType("氏名", FieldType.fieldTypes._CHARACTER, False, False, "氏名")
		Public Shared ReadOnly フリガナ As New FieldType("フリガナ", FieldType.fieldTypes._CHARACTER, False, False, "フリガナ")
		Public Shared ReadOnly Name As New FieldType("Name", FieldType.fieldTypes._CHARACTER, False, False, "Name")
		Public Shared ReadOnly 備考 As New FieldType("備考", FieldType.fieldTypes._CHARACTER, False, False, "備考")
		''' <summary>
		''' The column text is lower-case チャージid while the member and the last argument use チャージID.
		''' </summary>
		Public Shared ReadOnly チャージID As New FieldType("チャージid", FieldType.fieldTypes._INTEGER, False, False, "チャージID")
	End Class

End Namespace
