' Maps one row of the 業務詳細マスター table to typed members and back out as descriptor-value pairs.
' 業務詳細マスターTableFieldsType holds one shared FieldType per column, and both directions go through
' those descriptors: SetValue reads a DataRow column by column via GetValue and casts each value
' to the member's type, while ToFieldsValueList pairs each descriptor with the member's current
' value. The second constructor fills the same members from arguments instead of a row. Adding a
' column means changing the member, the constructor, SetValue, ToFieldsValueList and the
' descriptor class together, keeping the same order.
Option Explicit On
Option Infer Off

Namespace Types.Db.Tables.PostgreSQL
	''' <summary>
	''' 業務詳細マスターテーブルのデータセット情報を格納するクラス
	''' </summary>
	Public Class 業務詳細マスターTableDataSetType
		Inherits DataSet

#Region " フィールド型定義 "

		''' <summary>
		''' 業務詳細ID(Not Null)
		''' </summary>
		Public 業務詳細ID As Integer

		''' <summary>
		''' 業務ID(Not Null)
		''' </summary>
		Public 業務ID As Integer

		''' <summary>
		''' 部品名称
		''' </summary>
		Public 部品名称 As String

		''' <summary>
		''' データ名
		''' </summary>
		Public データ名 As String

		''' <summary>
		''' 個数
		''' </summary>
		Public 個数 As System.Nullable(Of Integer)

		''' <summary>
		''' 材質硬度ID
		''' </summary>
		Public 材質硬度ID As String

		''' <summary>
		''' 色ID
		''' </summary>
		Public 色ID As String

		''' <summary>
		''' 表面処理ID
		''' </summary>
		Public 表面処理ID As String

		''' <summary>
		''' 塗装仕様ID
		''' </summary>
		Public 塗装仕様ID As String

		''' <summary>
		''' 手配先ID
		''' </summary>
		Public 手配先ID As String

		''' <summary>
		''' 画像ファイルパス
		''' </summary>
		Public 画像ファイルパス As String

		''' <summary>
		''' 備考
		''' </summary>
		Public 備考 As String

#End Region

		''' <summary>
		''' コンストラクタ
		''' </summary>
		Public Sub New()

		End Sub

		''' <summary>
		''' コンストラクタ
		''' </summary>
		Public Sub New(ByVal 業務詳細ID As Integer, _
									 ByVal 業務ID As Integer, _
									 ByVal 部品名称 As String, _
									 ByVal データ名 As String, _
									 ByVal 個数 As System.Nullable(Of Integer), _
									 ByVal 材質硬度ID As String, _
									 ByVal 色ID As String, _
									 ByVal 表面処理ID As String, _
									 ByVal 塗装仕様ID As String, _
									 ByVal 手配先ID As String, _
									 ByVal 画像ファイルパス As String, _
									 ByVal 備考 As String)
			' Runs the parameterless constructor first so any setup placed there also applies when
			' the object is built from values.
			MyClass.New()
			' MyClass is needed because each parameter has the same name as its member; a bare
			' 業務詳細ID = 業務詳細ID would assign the parameter to itself and leave the member at 0.
			MyClass.業務詳細ID = 業務詳細ID
			MyClass.業務ID = 業務ID
			MyClass.部品名称 = 部品名称
			MyClass.データ名 = データ名
			MyClass.個数 = 個数
			MyClass.材質硬度ID = 材質硬度ID
			MyClass.色ID = 色ID
			MyClass.表面処理ID = 表面処理ID
			MyClass.塗装仕様ID = 塗装仕様ID
			MyClass.手配先ID = 手配先ID
			MyClass.画像ファイルパス = 画像ファイルパス
			MyClass.備考 = 備考
		End Sub

		''' <summary>
		''' データセットに値を設定する
		''' </summary>
		''' <param name="valueSet">データセット</param>
		Public Overrides Sub SetValue(ByVal valueSet As DataRow)
			業務詳細ID = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.業務詳細ID), Integer)
			業務ID = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.業務ID), Integer)
			部品名称 = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.部品名称), String)
			データ名 = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.データ名), String)
			個数 = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.個数), System.Nullable(Of Integer))
			材質硬度ID = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.材質硬度ID), String)
			色ID = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.色ID), String)
			表面処理ID = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.表面処理ID), String)
			塗装仕様ID = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.塗装仕様ID), String)
			手配先ID = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.手配先ID), String)
			画像ファイルパス = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.画像ファイルパス), String)
			備考 = CType(GetValue(valueSet, 業務詳細マスターTableFieldsType.備考), String)
		End Sub

		''' <summary>
		''' データセットを項目名-値で対になったオブジェクトのリストに変換する
		''' </summary>
		Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
			' A new list is built on every call, so changing it does not touch this object;
			' entries follow the member declaration order, which is also the order SetValue reads
			' in.
			Dim fieldsValueList As New List(Of FieldValueType)
			With fieldsValueList
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.業務詳細ID, MyClass.業務詳細ID))
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.業務ID, MyClass.業務ID))
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.部品名称, MyClass.部品名称))
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.データ名, MyClass.データ名))
				' 個数 is passed as a Nullable, so a missing quantity stays without a value here
				' instead of becoming 0.
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.個数, MyClass.個数))
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.材質硬度ID, MyClass.材質硬度ID))
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.色ID, MyClass.色ID))
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.表面処理ID, MyClass.表面処理ID))
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.塗装仕様ID, MyClass.塗装仕様ID))
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.手配先ID, MyClass.手配先ID))
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.画像ファイルパス, MyClass.画像ファイルパス))
				.Add(New FieldValueType(業務詳細マスターTableFieldsType.備考, MyClass.備考))
			End With
			Return fieldsValueList
		End Function
	End Class

	''' <summary>
	''' 業務詳細マスターテーブルのフィールド情報を格納するクラス
	''' </summary>
	Public Class 業務詳細マスターTableFieldsType
		Implements ITableFields

		''' <summary>
		''' The first argument is the column text and the last is the member name; the two flags are
		''' True together only for 業務詳細ID and 業務ID, the two members marked Not Null, and every other
		''' column here is False, False.
		''' </summary>
		Public Shared ReadOnly 業務詳細ID As New FieldType("業務詳細id", FieldType.fieldTypes._INTEGER, True, True, "業務詳細ID")
		Public Shared ReadOnly 業務ID As New FieldType("業務id", FieldType.fieldTypes._INTEGER, True, True, "業務ID")
		Public Shared ReadOnly 部品名称 As New FieldType("部品名称", FieldType.fieldTypes._CHARACTER, False, False, "部品名称")
		Public Shared ReadOnly データ名 As New FieldType("データ名", FieldType.fieldTypes._CHARACTER, False, False, "データ名")
		Public Shared ReadOnly 個数 As New FieldType("個数", FieldType.fieldTypes._INTEGER, False, False, "個数")
		''' <summary>
		''' The column text contains a slash, 材質/硬度id, while the member and the last argument drop
		''' it, so renaming one does not rename the other.
		''' </summary>
		Public Shared ReadOnly 材質硬度ID As New FieldType("材質/硬度id", FieldType.fieldTypes._CHARACTER, False, False, "材質硬度ID")
		Public Shared ReadOnly 色ID As New FieldType("色id", FieldType.fieldTypes._CHARACTER, False, False, "色ID")
		Public Shared ReadOnly 表面処理ID As New FieldType("表面処理id", FieldType.fieldTypes._CHARACTER, False, False, "表面処理ID")
		Public Shared ReadOnly 塗装仕様ID As New FieldType("塗装仕様id", FieldType.fieldTypes._CHARACTER, False, False, "塗装仕様ID")
		Public Shared ReadOnly 手配先ID As New FieldType("手配先id", FieldType.fieldTypes._CHARACTER, False, False, "手配先ID")
		Public Shared ReadOnly 画像ファイルパス As New FieldType("画像ファイルパス", FieldType.fieldTypes._CHARACTER, False, False, "画像ファイルパス")
		Public Shared ReadOnly 備考 As New FieldType("備考", FieldType.fieldTypes._CHARACTER, False, False, "備考")
	End Class

End Namespace
