' Describes several PostgreSQL tables, each with a pair of classes. The FieldsType class holds
' shared read-only FieldType descriptors. Each descriptor gives a column string, a type code, two
' flags and a second string. The DataSetType class holds one row as public fields. SetValue fills
' those fields from a System.Data.DataRow by passing each descriptor to the inherited GetValue and
' casting the result. ToFieldsValueList goes the other way and pairs each descriptor with the
' field's current value. Each DataSetType names its FieldsType descriptors directly, so the two
' classes must list the same columns with matching types.
Imports System.Collections.Generic
Imports CommonClassLib.Types

Namespace Types.Db.Tables.PostgreSQL

''' <summary>
''' The descriptors are Shared ReadOnly, so each one is built once, on first use of the class, and
''' the same instance is reused by every SetValue and ToFieldsValueList call that names it. Only the
''' identifier column passes True for both flags.
''' </summary>
Public Class 塗装仕様マスターTableFieldsType
  Implements ITableFields

  ''' <summary>
  ''' The column string is lowercase "塗装仕様id", while the last argument keeps "塗装仕様ID". Renaming the
  ''' VB field leaves both strings unchanged, so they have to be edited separately.
  ''' </summary>
  Public Shared ReadOnly 塗装仕様ID As FieldType = New FieldType( _
    "塗装仕様id", FieldType.fieldTypes._CHARACTER, True, True, "塗装仕様ID")
  Public Shared ReadOnly 塗装仕様名 As FieldType = New FieldType( _
    "塗装仕様名", FieldType.fieldTypes._CHARACTER, False, False, "塗装仕様名")
  Public Shared ReadOnly 最終更新日時 As FieldType = New FieldType( _
    "最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
  Public Shared ReadOnly 最終更新者 As FieldType = New FieldType( _
    "最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")
End Class

''' <summary>
''' Holds one 塗装仕様マスター row. Its four fields mirror, by name and order, the four descriptors above.
''' </summary>
Public Class 塗装仕様マスターTableDataSetType
  Inherits DataSet

  ''' <summary>
  ''' The ID is a String here because its descriptor is typed _CHARACTER. Integer-typed key columns
  ''' in the other tables map to Integer instead.
  ''' </summary>
  Public 塗装仕様ID As String
  Public 塗装仕様名 As String
  Public 最終更新日時 As System.DateTime?
  Public 最終更新者 As Integer?

  ''' <summary>
  ''' Leaves both strings and both nullable fields as Nothing. Load a row afterwards with SetValue
  ''' or by assigning the fields directly.
  ''' </summary>
  Public Sub New()
  End Sub

  Public Sub New(ByVal 塗装仕様ID As String, ByVal 塗装仕様名 As String, ByVal 最終更新日時 As System.DateTime?, ByVal 最終更新者 As Integer?)
    Me.塗装仕様ID = 塗装仕様ID
    Me.塗装仕様名 = 塗装仕様名
    Me.最終更新日時 = 最終更新日時
    Me.最終更新者 = 最終更新者
  End Sub
  ''' <summary>
  ''' DirectCast does no conversion, so GetValue must return each value boxed as exactly String,
  ''' DateTime or Integer. A boxed Long for 最終更新者, for example, throws InvalidCastException. The
  ''' casts to Integer? and DateTime? accept Nothing and leave the field without a value.
  ''' </summary>
  Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)
    塗装仕様ID = DirectCast(GetValue(valueSet, 塗装仕様マスターTableFieldsType.塗装仕様ID), String)
    塗装仕様名 = DirectCast(GetValue(valueSet, 塗装仕様マスターTableFieldsType.塗装仕様名), String)
    最終更新日時 = DirectCast(GetValue(valueSet, 塗装仕様マスターTableFieldsType.最終更新日時), System.DateTime?)
    最終更新者 = DirectCast(GetValue(valueSet, 塗装仕様マスターTableFieldsType.最終更新者), Integer?)
  End Sub
  ''' <summary>
  ''' Builds a new list on each call, in declaration order. For example, New
  ''' 塗装仕様マスターTableDataSetType("A1", "X", Nothing, 5) gives four entries: the first pairs 塗装仕様ID
  ''' with "A1", and the last pairs 最終更新者 with 5. To add a column, change this list, SetValue, the
  ''' constructor and the FieldsType class together.
  ''' </summary>
  Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
    Dim fieldValueList As List(Of FieldValueType) = New List(Of FieldValueType)
    With fieldValueList
      .Add(New FieldValueType(塗装仕様マスターTableFieldsType.塗装仕様ID, 塗装仕様ID))
      .Add(New FieldValueType(塗装仕様マスターTableFieldsType.塗装仕様名, 塗装仕様名))
      .Add(New FieldValueType(塗装仕様マスターTableFieldsType.最終更新日時, 最終更新日時))
      .Add(New FieldValueType(塗装仕様マスターTableFieldsType.最終更新者, 最終更新者))
    End With
    Return fieldValueList
  End Function
End Class

''' <summary>
''' Only 工数詳細ID passes True for both flags. The other 22 columns all pass False, False, including
''' the other ID-named columns.
''' </summary>
Public Class 工数詳細マスターTableFieldsType
  Implements ITableFields

  Public Shared ReadOnly 工数詳細ID As FieldType = New FieldType( _
    "工数詳細id", FieldType.fieldTypes._INTEGER, True, True, "工数詳細ID")
  Public Shared ReadOnly 工数ID As FieldType = New FieldType( _
    "工数id", FieldType.fieldTypes._INTEGER, False, False, "工数ID")
  Public Shared ReadOnly 業務ID As FieldType = New FieldType( _
    "業務id", FieldType.fieldTypes._INTEGER, False, False, "業務ID")
  Public Shared ReadOnly 業務詳細ID As FieldType = New FieldType( _
    "業務詳細id", FieldType.fieldTypes._INTEGER, False, False, "業務詳細ID")
  ''' <summary>
  ''' A VB identifier cannot begin with a digit, so the column "1no" is exposed as NO1, and "2no" to
  ''' "5no" likewise as NO2 to NO5. Each NO column is an INTEGER and alternates with a CHARACTER 区分
  ''' column.
  ''' </summary>
  Public Shared ReadOnly NO1 As FieldType = New FieldType( _
    "1no", FieldType.fieldTypes._INTEGER, False, False, "1NO")
  Public Shared ReadOnly 区分１ As FieldType = New FieldType( _
    "区分１", FieldType.fieldTypes._CHARACTER, False, False, "区分１")
  Public Shared ReadOnly NO2 As FieldType = New FieldType( _
    "2no", FieldType.fieldTypes._INTEGER, False, False, "2NO")
  Public Shared ReadOnly 区分２ As FieldType = New FieldType( _
    "区分２", FieldType.fieldTypes._CHARACTER, False, False, "区分２")
  Public Shared ReadOnly NO3 As FieldType = New FieldType( _
    "3no", FieldType.fieldTypes._INTEGER, False, False, "3NO")
  Public Shared ReadOnly 区分３ As FieldType = New FieldType( _
    "区分３", FieldType.fieldTypes._CHARACTER, False, False, "区分３")
  Public Shared ReadOnly NO4 As FieldType = New FieldType( _
    "4no", FieldType.fieldTypes._INTEGER, False, False, "4NO")
  Public Shared ReadOnly 区分４ As FieldType = New FieldType( _
    "区分４", FieldType.fieldTypes._CHARACTER, False, False, "区分４")
  Public Shared ReadOnly NO5 As FieldType = New FieldType( _
    "5no", FieldType.fieldTypes._INTEGER, False, False, "5NO")
  Public Shared ReadOnly 区分５ As FieldType = New FieldType( _
    "区分５", FieldType.fieldTypes._CHARACTER, False, False, "区分５")
  Public Shared ReadOnly 備考 As FieldType = New FieldType( _
    "備考", FieldType.fieldTypes._CHARACTER, False, False, "備考")
  ''' <summary>
  ''' The column string uses full-width parentheses, "（時）", while the last argument uses half-width
  ''' "(時)". Parentheses cannot appear in an identifier, so the VB name uses an underscore instead.
  ''' 稼動_分 follows the same pattern.
  ''' </summary>
  Public Shared ReadOnly 稼動_時 As FieldType = New FieldType( _
    "稼動（時）", FieldType.fieldTypes._INTEGER, False, False, "稼動(時)")
  Public Shared ReadOnly 稼動_分 As FieldType = New FieldType( _
    "稼動（分）", FieldType.fieldTypes._INTEGER, False, False, "稼動(分)")
  Public Shared ReadOnly 開始時間 As FieldType = New FieldType( _
    "開始時間", FieldType.fieldTypes._TIMESTAMP, False, False, "開始時間")
  Public Shared ReadOnly 終了時間 As FieldType = New FieldType( _
    "終了時間", FieldType.fieldTypes._TIMESTAMP, False, False, "終了時間")
  ''' <summary>
  ''' The column string starts with a full-width minus "－", and Plus調整時間's starts with a full-width
  ''' plus "＋". Neither sign can start a VB identifier, hence the Minus and Plus prefixes. Both
  ''' columns are typed _TIMESTAMP.
  ''' </summary>
  Public Shared ReadOnly Minus調整時間 As FieldType = New FieldType( _
    "－調整時間", FieldType.fieldTypes._TIMESTAMP, False, False, "－調整時間")
  Public Shared ReadOnly Plus調整時間 As FieldType = New FieldType( _
    "＋調整時間", FieldType.fieldTypes._TIMESTAMP, False, False, "＋調整時間")
  ''' <summary>
  ''' The only _BOOLEAN column in the file. It maps to Boolean? in the DataSetType, so "no value"
  ''' stays distinct from False.
  ''' </summary>
  Public Shared ReadOnly 分類不可 As FieldType = New FieldType( _
    "分類不可", FieldType.fieldTypes._BOOLEAN, False, False, "分類不可")
  Public Shared ReadOnly チャージID As FieldType = New FieldType( _
    "チャージid", FieldType.fieldTypes._INTEGER, False, False, "チャージID")
End Class

''' <summary>
''' Holds one 工数詳細マスター row as 23 fields, in the same order as the descriptors.
''' </summary>
Public Class 工数詳細マスターTableDataSetType
  Inherits DataSet

  ''' <summary>
  ''' The only non-nullable field in this class. After the parameterless constructor it reads 0, not
  ''' Nothing.
  ''' </summary>
  Public 工数詳細ID As Integer
  Public 工数ID As Integer?
  Public 業務ID As Integer?
  Public 業務詳細ID As Integer?
  Public NO1 As Integer?
  Public 区分１ As String
  Public NO2 As Integer?
  Public 区分２ As String
  Public NO3 As Integer?
  Public 区分３ As String
  Public NO4 As Integer?
  Public 区分４ As String
  Public NO5 As Integer?
  Public 区分５ As String
  Public 備考 As String
  Public 稼動_時 As Integer?
  Public 稼動_分 As Integer?
  Public 開始時間 As System.DateTime?
  Public 終了時間 As System.DateTime?
  Public Minus調整時間 As System.DateTime?
  Public Plus調整時間 As System.DateTime?
  Public 分類不可 As Boolean?
  Public チャージID As Integer?

  ''' <summary>
  ''' Leaves 工数詳細ID at 0 and every other field as Nothing.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Takes all 23 values by position. Neighbouring parameters often share a type: the NO and 区分
  ''' pairs alternate, and four DateTime? parameters run in a row. A swapped argument therefore
  ''' still compiles and lands in the wrong column, so named arguments are the safer way to call it.
  ''' </summary>
  Public Sub New(ByVal 工数詳細ID As Integer, ByVal 工数ID As Integer?, ByVal 業務ID As Integer?, ByVal 業務詳細ID As Integer?, ByVal NO1 As Integer?, ByVal 区分１ As String, ByVal NO2 As Integer?, ByVal 区分２ As String, ByVal NO3 As Integer?, ByVal 区分３ As String, ByVal NO4 As Integer?, ByVal 区分４ As String, ByVal NO5 As Integer?, ByVal 区分５ As String, ByVal 備考 As String, ByVal 稼動_時 As Integer?, ByVal 稼動_分 As Integer?, ByVal 開始時間 As System.DateTime?, ByVal 終了時間 As System.DateTime?, ByVal Minus調整時間 As System.DateTime?, ByVal Plus調整時間 As System.DateTime?, ByVal 分類不可 As Boolean?, ByVal チャージID As Integer?)
    Me.工数詳細ID = 工数詳細ID
    Me.工数ID = 工数ID
    Me.業務ID = 業務ID
    Me.業務詳細ID = 業務詳細ID
    Me.NO1 = NO1
    Me.区分１ = 区分１
    Me.NO2 = NO2
    Me.区分２ = 区分２
    Me.NO3 = NO3
    Me.区分３ = 区分３
    Me.NO4 = NO4
    Me.区分４ = 区分４
    Me.NO5 = NO5
    Me.区分５ = 区分５
    Me.備考 = 備考
    Me.稼動_時 = 稼動_時
    Me.稼動_分 = 稼動_分
    Me.開始時間 = 開始時間
    Me.終了時間 = 終了時間
    Me.Minus調整時間 = Minus調整時間
    Me.Plus調整時間 = Plus調整時間
    Me.分類不可 = 分類不可
    Me.チャージID = チャージID
  End Sub
  ''' <summary>
  ''' Same rule as the other SetValue methods: each cast must match the boxed type exactly. The
  ''' plain Integer cast for 工数詳細ID has no way to hold a missing value, unlike the nullable casts
  ''' that follow.
  ''' </summary>
  Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)
    工数詳細ID = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.工数詳細ID), Integer)
    工数ID = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.工数ID), Integer?)
    業務ID = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.業務ID), Integer?)
    業務詳細ID = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.業務詳細ID), Integer?)
    NO1 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.NO1), Integer?)
    区分１ = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.区分１), String)
    NO2 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.NO2), Integer?)
    区分２ = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.区分２), String)
    NO3 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.NO3), Integer?)
    区分３ = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.区分３), String)
    NO4 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.NO4), Integer?)
    区分４ = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.区分４), String)
    NO5 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.NO5), Integer?)
    区分５ = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.区分５), String)
    備考 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.備考), String)
    稼動_時 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.稼動_時), Integer?)
    稼動_分 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.稼動_分), Integer?)
    開始時間 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.開始時間), System.DateTime?)
    終了時間 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.終了時間), System.DateTime?)
    ' The adjustment times are read through their own descriptors, so the full-width signs in the
    ' column strings never need retyping here.
    Minus調整時間 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.Minus調整時間), System.DateTime?)
    Plus調整時間 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.Plus調整時間), System.DateTime?)
    分類不可 = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.分類不可), Boolean?)
    チャージID = DirectCast(GetValue(valueSet, 工数詳細マスターTableFieldsType.チャージID), Integer?)
  End Sub
  ''' <summary>
  ''' Returns 23 entries, 工数詳細ID first and チャージID last. Each entry holds the field value at the
  ''' moment of the call.
  ''' </summary>
  Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
    Dim fieldValueList As List(Of FieldValueType) = New List(Of FieldValueType)
    With fieldValueList
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.工数詳細ID, 工数詳細ID))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.工数ID, 工数ID))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.業務ID, 業務ID))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.業務詳細ID, 業務詳細ID))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.NO1, NO1))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.区分１, 区分１))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.NO2, NO2))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.区分２, 区分２))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.NO3, NO3))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.区分３, 区分３))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.NO4, NO4))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.区分４, 区分４))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.NO5, NO5))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.区分５, 区分５))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.備考, 備考))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.稼動_時, 稼動_時))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.稼動_分, 稼動_分))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.開始時間, 開始時間))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.終了時間, 終了時間))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.Minus調整時間, Minus調整時間))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.Plus調整時間, Plus調整時間))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.分類不可, 分類不可))
      .Add(New FieldValueType(工数詳細マスターTableFieldsType.チャージID, チャージID))
    End With
    Return fieldValueList
  End Function
End Class

''' <summary>
''' Describes 工数マスター. 工数ID is the only column passing True for both flags. 日付 and 入力日 are both
''' _TIMESTAMP.
''' </summary>
Public Class 工数マスターTableFieldsType
  Implements ITableFields

  ''' <summary>
  ''' Uses the same "工数id" column string as 工数詳細マスターTableFieldsType.工数ID, but with True flags where
  ''' that one has False. The two are separate descriptor objects, so changing one does not affect
  ''' the other.
  ''' </summary>
  Public Shared ReadOnly 工数ID As FieldType = New FieldType( _
    "工数id", FieldType.fieldTypes._INTEGER, True, True, "工数ID")
  Public Shared ReadOnly 日付 As FieldType = New FieldType( _
    "日付", FieldType.fieldTypes._TIMESTAMP, False, False, "日付")
  Public Shared ReadOnly 社員ID As FieldType = New FieldType( _
    "社員id", FieldType.fieldTypes._INTEGER, False, False, "社員ID")
  Public Shared ReadOnly 入力社員ID As FieldType = New FieldType( _
    "入力社員id", FieldType.fieldTypes._INTEGER, False, False, "入力社員ID")
  Public Shared ReadOnly 入力日 As FieldType = New FieldType( _
    "入力日", FieldType.fieldTypes._TIMESTAMP, False, False, "入力日")
  Public Shared ReadOnly その他 As FieldType = New FieldType( _
    "その他", FieldType.fieldTypes._CHARACTER, False, False, "その他")
End Class

''' <summary>
''' Holds one 工数マスター row. 工数ID is a non-nullable Integer, and the other five fields allow Nothing.
''' </summary>
Public Class 工数マスターTableDataSetType
  Inherits DataSet

  Public 工数ID As Integer
  Public 日付 As System.DateTime?
  Public 社員ID As Integer?
  Public 入力社員ID As Integer?
  Public 入力日 As System.DateTime?
  Public その他 As String

  ''' <summary>
  ''' Leaves 工数ID at 0 and the other fields as Nothing.
  ''' </summary>
  Public Sub New()
  End Sub

  Public Sub New(ByVal 工数ID As Integer, ByVal 日付 As System.DateTime?, ByVal 社員ID As Integer?, ByVal 入力社員ID As Integer?, ByVal 入力日 As System.DateTime?, ByVal その他 As String)
    Me.工数ID = 工数ID
    Me.日付 = 日付
    Me.社員ID = 社員ID
    Me.入力社員ID = 入力社員ID
    Me.入力日 = 入力日
    Me.その他 = その他
  End Sub
  ''' <summary>
  ''' The casts follow the descriptor types: _INTEGER to Integer or Integer?, _TIMESTAMP to
  ''' DateTime?, and _CHARACTER to String.
  ''' </summary>
  Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)
    工数ID = DirectCast(GetValue(valueSet, 工数マスターTableFieldsType.工数ID), Integer)
    日付 = DirectCast(GetValue(valueSet, 工数マスターTableFieldsType.日付), System.DateTime?)
    社員ID = DirectCast(GetValue(valueSet, 工数マスターTableFieldsType.社員ID), Integer?)
    入力社員ID = DirectCast(GetValue(valueSet, 工数マスターTableFieldsType.入力社員ID), Integer?)
    入力日 = DirectCast(GetValue(valueSet, 工数マスターTableFieldsType.入力日), System.DateTime?)
    その他 = DirectCast(GetValue(valueSet, 工数マスターTableFieldsType.その他), String)
  End Sub
  ''' <summary>
  ''' Six entries in declaration order, from 工数ID to その他.
  ''' </summary>
  Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
    Dim fieldValueList As List(Of FieldValueType) = New List(Of FieldValueType)
    With fieldValueList
      .Add(New FieldValueType(工数マスターTableFieldsType.工数ID, 工数ID))
      .Add(New FieldValueType(工数マスターTableFieldsType.日付, 日付))
      .Add(New FieldValueType(工数マスターTableFieldsType.社員ID, 社員ID))
      .Add(New FieldValueType(工数マスターTableFieldsType.入力社員ID, 入力社員ID))
      .Add(New FieldValueType(工数マスターTableFieldsType.入力日, 入力日))
      .Add(New FieldValueType(工数マスターTableFieldsType.その他, その他))
    End With
    Return fieldValueList
  End Function
End Class

''' <summary>
''' This DataSetType comes before its FieldsType class. VB resolves type names across the namespace
''' regardless of order, so the references to 工程概要マスターTableFieldsType compile. It has the same shape
''' as the 塗装仕様マスター pair: a String ID, a String name and two update-tracking fields.
''' </summary>
Public Class 工程概要マスターTableDataSetType
  Inherits DataSet

  Public 工程概要ID As String
  Public 工程概要名 As String
  Public 最終更新日時 As System.DateTime?
  Public 最終更新者 As Integer?

  ''' <summary>
  ''' Leaves all four fields as Nothing until SetValue runs.
  ''' </summary>
  Public Sub New()
  End Sub

  Public Sub New(ByVal 工程概要ID As String, ByVal 工程概要名 As String, ByVal 最終更新日時 As System.DateTime?, ByVal 最終更新者 As Integer?)
    Me.工程概要ID = 工程概要ID
    Me.工程概要名 = 工程概要名
    Me.最終更新日時 = 最終更新日時
    Me.最終更新者 = 最終更新者
  End Sub
  ''' <summary>
  ''' The casts to String accept Nothing, so an absent name leaves 工程概要名 as Nothing rather than an
  ''' empty string.
  ''' </summary>
  Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)
    工程概要ID = DirectCast(GetValue(valueSet, 工程概要マスターTableFieldsType.工程概要ID), String)
    工程概要名 = DirectCast(GetValue(valueSet, 工程概要マスターTableFieldsType.工程概要名), String)
    最終更新日時 = DirectCast(GetValue(valueSet, 工程概要マスターTableFieldsType.最終更新日時), System.DateTime?)
    最終更新者 = DirectCast(GetValue(valueSet, 工程概要マスターTableFieldsType.最終更新者), Integer?)
  End Sub
  ''' <summary>
  ''' Four entries, ID first.
  ''' </summary>
  Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
    Dim fieldValueList As List(Of FieldValueType) = New List(Of FieldValueType)
    With fieldValueList
      .Add(New FieldValueType(工程概要マスターTableFieldsType.工程概要ID, 工程概要ID))
      .Add(New FieldValueType(工程概要マスターTableFieldsType.工程概要名, 工程概要名))
      .Add(New FieldValueType(工程概要マスターTableFieldsType.最終更新日時, 最終更新日時))
      .Add(New FieldValueType(工程概要マスターTableFieldsType.最終更新者, 最終更新者))
    End With
    Return fieldValueList
  End Function
End Class

''' <summary>
''' 工程概要ID is _CHARACTER with both flags True. This matches the String type of the field it feeds.
''' </summary>
Public Class 工程概要マスターTableFieldsType
  Implements ITableFields

  Public Shared ReadOnly 工程概要ID As FieldType = New FieldType( _
    "工程概要id", FieldType.fieldTypes._CHARACTER, True, True, "工程概要ID")
  Public Shared ReadOnly 工程概要名 As FieldType = New FieldType( _
    "工程概要名", FieldType.fieldTypes._CHARACTER, False, False, "工程概要名")
  Public Shared ReadOnly 最終更新日時 As FieldType = New FieldType( _
    "最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
  Public Shared ReadOnly 最終更新者 As FieldType = New FieldType( _
    "最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")
End Class

''' <summary>
''' Besides the identifier, 工程名 also passes True as its first flag, with the second False. 作業詳細名 is
''' the only other column in the file with that pattern.
''' </summary>
Public Class 工程マスターTableFieldsType
  Implements ITableFields

  Public Shared ReadOnly 工程ID As FieldType = New FieldType( _
    "工程id", FieldType.fieldTypes._INTEGER, True, True, "工程ID")
  Public Shared ReadOnly 工程名 As FieldType = New FieldType( _
    "工程名", FieldType.fieldTypes._CHARACTER, True, False, "工程名")
  ''' <summary>
  ''' 色ID is typed _CHARACTER, so its field is a String even though the name ends in ID.
  ''' </summary>
  Public Shared ReadOnly 色ID As FieldType = New FieldType( _
    "色id", FieldType.fieldTypes._CHARACTER, False, False, "色ID")
  Public Shared ReadOnly 送信区分 As FieldType = New FieldType( _
    "送信区分", FieldType.fieldTypes._CHARACTER, False, False, "送信区分")
  Public Shared ReadOnly 最終更新日時 As FieldType = New FieldType( _
    "最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
  Public Shared ReadOnly 最終更新者 As FieldType = New FieldType( _
    "最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")
End Class

''' <summary>
''' Holds one 工程マスター row. Only 工程ID is a non-nullable Integer.
''' </summary>
Public Class 工程マスターTableDataSetType
  Inherits DataSet

  Public 工程ID As Integer
  Public 工程名 As String
  Public 色ID As String
  Public 送信区分 As String
  Public 最終更新日時 As System.DateTime?
  Public 最終更新者 As Integer?

  ''' <summary>
  ''' Leaves 工程ID at 0 and the string and nullable fields as Nothing.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' 色ID and 送信区分 are adjacent String parameters, so swapping them compiles without complaint.
  ''' </summary>
  Public Sub New(ByVal 工程ID As Integer, ByVal 工程名 As String, ByVal 色ID As String, ByVal 送信区分 As String, ByVal 最終更新日時 As System.DateTime?, ByVal 最終更新者 As Integer?)
    Me.工程ID = 工程ID
    Me.工程名 = 工程名
    Me.色ID = 色ID
    Me.送信区分 = 送信区分
    Me.最終更新日時 = 最終更新日時
    Me.最終更新者 = 最終更新者
  End Sub
  ''' <summary>
  ''' 工程ID is cast to plain Integer and 最終更新者 to Integer?, matching the declared fields. Both
  ''' descriptors are _INTEGER.
  ''' </summary>
  Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)
    工程ID = DirectCast(GetValue(valueSet, 工程マスターTableFieldsType.工程ID), Integer)
    工程名 = DirectCast(GetValue(valueSet, 工程マスターTableFieldsType.工程名), String)
    色ID = DirectCast(GetValue(valueSet, 工程マスターTableFieldsType.色ID), String)
    送信区分 = DirectCast(GetValue(valueSet, 工程マスターTableFieldsType.送信区分), String)
    最終更新日時 = DirectCast(GetValue(valueSet, 工程マスターTableFieldsType.最終更新日時), System.DateTime?)
    最終更新者 = DirectCast(GetValue(valueSet, 工程マスターTableFieldsType.最終更新者), Integer?)
  End Sub
  ''' <summary>
  ''' Six entries in declaration order.
  ''' </summary>
  Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
    Dim fieldValueList As List(Of FieldValueType) = New List(Of FieldValueType)
    With fieldValueList
      .Add(New FieldValueType(工程マスターTableFieldsType.工程ID, 工程ID))
      .Add(New FieldValueType(工程マスターTableFieldsType.工程名, 工程名))
      .Add(New FieldValueType(工程マスターTableFieldsType.色ID, 色ID))
      .Add(New FieldValueType(工程マスターTableFieldsType.送信区分, 送信区分))
      .Add(New FieldValueType(工程マスターTableFieldsType.最終更新日時, 最終更新日時))
      .Add(New FieldValueType(工程マスターTableFieldsType.最終更新者, 最終更新者))
    End With
    Return fieldValueList
  End Function
End Class

''' <summary>
''' Three columns pass True for both flags, the most of any table here. All three map to
''' non-nullable Integer fields in the DataSetType.
''' </summary>
Public Class 作業詳細マスターTableFieldsType
  Implements ITableFields

  ''' <summary>
  ''' Same column string and flags as 工程マスターTableFieldsType.工程ID, but a separate descriptor object.
  ''' </summary>
  Public Shared ReadOnly 工程ID As FieldType = New FieldType( _
    "工程id", FieldType.fieldTypes._INTEGER, True, True, "工程ID")
  Public Shared ReadOnly 作業ID As FieldType = New FieldType( _
    "作業id", FieldType.fieldTypes._INTEGER, True, True, "作業ID")
  Public Shared ReadOnly 作業詳細ID As FieldType = New FieldType( _
    "作業詳細id", FieldType.fieldTypes._INTEGER, True, True, "作業詳細ID")
  ''' <summary>
  ''' Flag pattern True, False, as on 工程マスターTableFieldsType.工程名.
  ''' </summary>
  Public Shared ReadOnly 作業詳細名 As FieldType = New FieldType( _
    "作業詳細名", FieldType.fieldTypes._CHARACTER, True, False, "作業詳細名")
  Public Shared ReadOnly 送信区分 As FieldType = New FieldType( _
    "送信区分", FieldType.fieldTypes._CHARACTER, False, False, "送信区分")
  Public Shared ReadOnly 最終更新日時 As FieldType = New FieldType( _
    "最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
  Public Shared ReadOnly 最終更新者 As FieldType = New FieldType( _
    "最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")
End Class

''' <summary>
''' Holds one 作業詳細マスター row. The three flagged Integer columns come first, each defaulting to 0.
''' </summary>
Public Class 作業詳細マスターTableDataSetType
  Inherits DataSet

  Public 工程ID As Integer
  Public 作業ID As Integer
  Public 作業詳細ID As Integer
  Public 作業詳細名 As String
  Public 送信区分 As String
  Public 最終更新日時 As System.DateTime?
  Public 最終更新者 As Integer?

  ''' <summary>
  ''' Leaves 工程ID, 作業ID and 作業詳細ID at 0 and the remaining fields as Nothing.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' 工程ID, 作業ID and 作業詳細ID are three Integer parameters in a row. Passing them in another order
  ''' compiles but writes each value into the wrong column.
  ''' </summary>
  Public Sub New(ByVal 工程ID As Integer, ByVal 作業ID As Integer, ByVal 作業詳細ID As Integer, ByVal 作業詳細名 As String, ByVal 送信区分 As String, ByVal 最終更新日時 As System.DateTime?, ByVal 最終更新者 As Integer?)
    Me.工程ID = 工程ID
    Me.作業ID = 作業ID
    Me.作業詳細ID = 作業詳細ID
    Me.作業詳細名 = 作業詳細名
    Me.送信区分 = 送信区分
    Me.最終更新日時 = 最終更新日時
    Me.最終更新者 = 最終更新者
  End Sub
  ''' <summary>
  ''' Reads the three Integer columns with non-nullable casts, then the rest with casts that accept
  ''' Nothing.
  ''' </summary>
  Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)
    工程ID = DirectCast(GetValue(valueSet, 作業詳細マスターTableFieldsType.工程ID), Integer)
    作業ID = DirectCast(GetValue(valueSet, 作業詳細マスターTableFieldsType.作業ID), Integer)
    作業詳細ID = DirectCast(GetValue(valueSet, 作業詳細マスターTableFieldsType.作業詳細ID), Integer)
    作業詳細名 = DirectCast(GetValue(valueSet, 作業詳細マスターTableFieldsType.作業詳細名), String)
    送信区分 = DirectCast(GetValue(valueSet, 作業詳細マスターTableFieldsType.送信区分), String)
    最終更新日時 = DirectCast(GetValue(valueSet, 作業詳細マスターTableFieldsType.最終更新日時), System.DateTime?)
    最終更新者 = DirectCast(GetValue(valueSet, 作業詳細マスターTableFieldsType.最終更新者), Integer?)
  End Sub
  ''' <summary>
  ''' Seven entries, the three flagged columns first, in the order they are declared.
  ''' </summary>
  Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
    Dim fieldValueList As List(Of FieldValueType) = New List(Of FieldValueType)
    With fieldValueList
      .Add(New FieldValueType(作業詳細マスターTableFieldsType.工程ID, 工程ID))
      .Add(New FieldValueType(作業詳細マスターTableFieldsType.作業ID, 作業ID))
      .Add(New FieldValueType(作業詳細マスターTableFieldsType.作業詳細ID, 作業詳細ID))
      .Add(New FieldValueType(作業詳細マスターTableFieldsType.作業詳細名, 作業詳細名))
      .Add(New FieldValueType(作業詳細マスターTableFieldsType.送信区分, 送信区分))
      .Add(New FieldValueType(作業詳細マスターTableFieldsType.最終更新日時, 最終更新日時))
      .Add(New FieldValueType(作業詳細マスターTableFieldsType.最終更新者, 最終更新者))
    End With
    Return fieldValueList
  End Function
End Class

''' <summary>
''' Same shape as 塗装仕様マスター: a _CHARACTER ID with both flags True, a name, and two update-tracking
''' columns.
''' </summary>
Public Class 入手資料マスターTableFieldsType
  Implements ITableFields

  Public Shared ReadOnly 入手資料ID As FieldType = New FieldType( _
    "入手資料id", FieldType.fieldTypes._CHARACTER, True, True, "入手資料ID")
  Public Shared ReadOnly 入手資料名 As FieldType = New FieldType( _
    "入手資料名", FieldType.fieldTypes._CHARACTER, False, False, "入手資料名")
  Public Shared ReadOnly 最終更新日時 As FieldType = New FieldType( _
    "最終更新日時", FieldType.fieldTypes._TIMESTAMP, False, False, "最終更新日時")
  Public Shared ReadOnly 最終更新者 As FieldType = New FieldType( _
    "最終更新者", FieldType.fieldTypes._INTEGER, False, False, "最終更新者")
End Class

''' <summary>
''' Holds one 入手資料マスター row. Every field allows Nothing, so the parameterless constructor leaves all
''' four empty.
''' </summary>
Public Class 入手資料マスターTableDataSetType
  Inherits DataSet

  Public 入手資料ID As String
  Public 入手資料名 As String
  Public 最終更新日時 As System.DateTime?
  Public 最終更新者 As Integer?

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Copies the four arguments unchanged. Nothing is allowed for each.
  ''' </summary>
  Public Sub New(ByVal 入手資料ID As String, ByVal 入手資料名 As String, ByVal 最終更新日時 As System.DateTime?, ByVal 最終更新者 As Integer?)
    Me.入手資料ID = 入手資料ID
    Me.入手資料名 = 入手資料名
    Me.最終更新日時 = 最終更新日時
    Me.最終更新者 = 最終更新者
  End Sub
  ''' <summary>
  ''' Each cast must match the boxed type GetValue returns. Otherwise an InvalidCastException is
  ''' thrown.
  ''' </summary>
  Public Overrides Sub SetValue(ByVal valueSet As System.Data.DataRow)
    入手資料ID = DirectCast(GetValue(valueSet, 入手資料マスターTableFieldsType.入手資料ID), String)
    入手資料名 = DirectCast(GetValue(valueSet, 入手資料マスターTableFieldsType.入手資料名), String)
    最終更新日時 = DirectCast(GetValue(valueSet, 入手資料マスターTableFieldsType.最終更新日時), System.DateTime?)
    最終更新者 = DirectCast(GetValue(valueSet, 入手資料マスターTableFieldsType.最終更新者), Integer?)
  End Sub
  ''' <summary>
  ''' Four entries in declaration order, 入手資料ID first.
  ''' </summary>
  Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
    Dim fieldValueList As List(Of FieldValueType) = New List(Of FieldValueType)
    With fieldValueList
      .Add(New FieldValueType(入手資料マスターTableFieldsType.入手資料ID, 入手資料ID))
      .Add(New FieldValueType(入手資料マスターTableFieldsType.入手資料名, 入手資料名))
      .Add(New FieldValueType(入手資料マスターTableFieldsType.最終更新日時, 最終更新日時))
      .Add(New FieldValueType(入手資料マスターTableFieldsType.最終更新者, 最終更新者))
    End With
    Return fieldValueList
  End Function
End Class

End Namespace
