' Maps one row of the 業務マスター table to a typed object and back again. 業務マスターTableFieldsType holds
' one shared FieldType descriptor per column, giving its database column name, value kind, two
' flags and a display label. 業務マスターTableDataSetType holds one public field per column. SetValue
' fills the fields from a DataRow through the inherited GetValue, with the descriptors as keys,
' and ToFieldsValueList turns the fields back into descriptor and value pairs in the same column
' order. The two classes must stay in step, so any column added or renamed has to change in five
' places: the field list, the full constructor, SetValue, ToFieldsValueList and the descriptor
' list.
Namespace Types.Db.Tables.PostgreSQL
''' <summary>
''' Holds one record of the table as public fields, with one field for each of the 61 descriptors in
''' 業務マスターTableFieldsType. Its two overrides are the only code here that moves data: SetValue copies
''' a DataRow into the fields, and ToFieldsValueList copies the fields out into a list of
''' FieldValueType.
''' </summary>
Public Class 業務マスターTableDataSetType
    Inherits DataSet

    ' =============================================================
    '   エンティティデータ
    ' =============================================================
    ' プロパティを設定
    Public 業務ID As Integer
    ''' <summary>
    ''' Only 業務ID is a plain Integer, so it can never be Nothing and stays 0 on an object made with
    ''' the empty constructor. Every other value-type column is Nullable, so a missing value stays
    ''' Nothing instead of turning into 0, False or a default date.
    ''' </summary>
    Public 集計用業務ID As Nullable(Of Integer)
    ''' <summary>
    ''' String columns need no Nullable wrapper because a String can already be Nothing. Their
    ''' descriptors are all of kind _CHARACTER.
    ''' </summary>
    Public 指示書NO As String
    Public 集計用指示書NO As String
    Public 見積書1NO As String
    Public 見積書2NO As String
    Public 見積書3NO As String
    Public 見積書4NO As String
    Public 見積書NO As String
    ''' <summary>
    ''' The ID columns for customer, person in charge, employee and charge are plain nullable
    ''' integers. Nothing here checks them against another table.
    ''' </summary>
    Public 顧客ID As Nullable(Of Integer)
    Public 担当者ID As Nullable(Of Integer)
    Public メーカー As String
    Public メーカー部署 As String
    Public 顧客担当者 As String
    Public JOBname As String
    ''' <summary>
    ''' Each Nullable(Of DateTime) field pairs with a _TIMESTAMP descriptor. That covers 受注日, 最終納入日,
    ''' 納入終了日, 作業終了日, 集計日 and 入力日.
    ''' </summary>
    Public 受注日 As Nullable(Of DateTime)
    Public 最終納入日 As Nullable(Of DateTime)
    Public 納入方法 As String
    Public 納入終了日 As Nullable(Of DateTime)
    Public 作業終了日 As Nullable(Of DateTime)
    Public 集計日 As Nullable(Of DateTime)
    ''' <summary>
    ''' The 区分３_ fields stand for columns whose database names use full-width parentheses, which VB
    ''' identifiers cannot contain. For example, the column 区分３（3dデザイン） becomes the field
    ''' 区分３_3Dデザイン.
    ''' </summary>
    Public 区分３_3Dデザイン As Nullable(Of Integer)
    Public 区分３_3D機構設計 As Nullable(Of Integer)
    Public 区分３_3Dvivid As Nullable(Of Integer)
    Public 区分３_3D As Nullable(Of Integer)
    Public 区分３_光造形 As Nullable(Of Integer)
    Public 区分３_注型 As Nullable(Of Integer)
    Public 区分３_注型品 As Nullable(Of Integer)
    Public 区分３_塗装 As Nullable(Of Integer)
    Public 区分３_金型 As Nullable(Of Integer)
    Public 区分３_簡易型 As Nullable(Of Integer)
    Public 区分３_成形品 As Nullable(Of Integer)
    Public 区分３_パーツ As Nullable(Of Integer)
    Public 区分３_その他 As Nullable(Of Integer)
    ''' <summary>
    ''' 区分３ is a separate character column that sits beside the thirteen integer 区分３_ columns. Its
    ''' content is not derived from them anywhere in this class.
    ''' </summary>
    Public 区分３ As String
    Public 社員ID As Nullable(Of Integer)
    Public 内製or外注 As String
    Public 備考 As String
    ''' <summary>
    ''' The Boolean columns are Nullable(Of Boolean), so each one has three states. A test such as
    ''' If 終了 Then only succeeds for True, and Nothing behaves like False there, so code that must
    ''' tell Nothing apart from False has to check HasValue.
    ''' </summary>
    Public 終了 As Nullable(Of Boolean)
    Public チャージID As Nullable(Of Integer)
    Public 内 As Nullable(Of Boolean)
    Public 外 As Nullable(Of Boolean)
    Public 内製造形なし As Nullable(Of Boolean)
    Public 内製注型なし As Nullable(Of Boolean)
    Public 売上伝票不要 As Nullable(Of Boolean)
    Public サンプル As Nullable(Of Boolean)
    Public 検収後無償 As Nullable(Of Boolean)
    ''' <summary>
    ''' The amounts are Integer, not Decimal, so fractional values cannot be stored. Each one is
    ''' Nothing when the column is empty.
    ''' </summary>
    Public 見積金額 As Nullable(Of Integer)
    Public 入力日 As Nullable(Of DateTime)
    Public 外注費 As Nullable(Of Integer)
    Public データフォルダ As String
    ''' <summary>
    ''' The four 入手資料ID and five 工程概要ID slots are String columns with fixed numbered names, not a
    ''' collection. Supporting another slot means adding a new column in all five places.
    ''' </summary>
    Public 入手資料ID1 As String
    Public 入手資料ID2 As String
    Public 入手資料ID3 As String
    Public 入手資料ID4 As String
    Public 工程概要ID1 As String
    Public 工程概要ID2 As String
    Public 工程概要ID3 As String
    Public 工程概要ID4 As String
    Public 工程概要ID5 As String
    Public 売上連絡用メモ As String

    ''' <summary>
    ''' Leaves every field at its default: 業務ID is 0 and all other fields are Nothing. This form is
    ''' used before SetValue fills the object from a row.
    ''' </summary>
    Public Sub New()
    End Sub

    ' ****************************************************
    '   初期値設定コンストラクタ
    ' ****************************************************
    Public Sub New( _
        業務ID As Integer, _
        集計用業務ID As Nullable(Of Integer), _
        指示書No As String, _
        集計用指示書No As String, _
        見積書1NO As String, _
        見積書2NO As String, _
        見積書3NO As String, _
        見積書4NO As String, _
        見積書NO As String, _
        顧客ID As Nullable(Of Integer), _
        担当者ID As Nullable(Of Integer), _
        メーカー As String, _
        メーカー部署 As String, _
        顧客担当者 As String, _
        JOBname As String, _
        受注日 As Nullable(Of DateTime), _
        最終納入日 As Nullable(Of DateTime), _
        納入方法 As String, _
        納入終了日 As Nullable(Of DateTime), _
        作業終了日 As Nullable(Of DateTime), _
        集計日 As Nullable(Of DateTime), _
        区分３_3Dデザイン As Nullable(Of Integer), _
        区分３_3D機構設計 As Nullable(Of Integer), _
        区分３_3Dvivid As Nullable(Of Integer), _
        区分３_3D As Nullable(Of Integer), _
        区分３_光造形 As Nullable(Of Integer), _
        区分３_注型 As Nullable(Of Integer), _
        区分３_注型品 As Nullable(Of Integer), _
        区分３_塗装 As Nullable(Of Integer), _
        区分３_金型 As Nullable(Of Integer), _
        区分３_簡易型 As Nullable(Of Integer), _
        区分３_成形品 As Nullable(Of Integer), _
        区分３_パーツ As Nullable(Of Integer), _
        区分３_その他 As Nullable(Of Integer), _
        区分３ As String, _
        社員ID As Nullable(Of Integer), _
        内製or外注 As String, _
        備考 As String, _
        終了 As Nullable(Of Boolean), _
        チャージID As Nullable(Of Integer), _
        内 As Nullable(Of Boolean), _
        外 As Nullable(Of Boolean), _
        内製造形なし As Nullable(Of Boolean), _
        内製注型なし As Nullable(Of Boolean), _
        売上伝票不要 As Nullable(Of Boolean), _
        サンプル As Nullable(Of Boolean), _
        検収後無償 As Nullable(Of Boolean), _
        見積金額 As Nullable(Of Integer), _
        入力日 As Nullable(Of DateTime), _
        外注費 As Nullable(Of Integer), _
        データフォルダ As String, _
        入手資料ID1 As String, _
        入手資料ID2 As String, _
        入手資料ID3 As String, _
        入手資料ID4 As String, _
        工程概要ID1 As String, _
        工程概要ID2 As String, _
        工程概要ID3 As String, _
        工程概要ID4 As String, _
        工程概要ID5 As String, _
        売上連絡用メモ As String)

        ' Chains to the parameterless constructor so that any setup added there also runs for this
        ' overload before the fields are assigned.
        Me.New()

        ' Each parameter has the same name as its field, so the Me. qualifier is what makes the
        ' assignment target the field. Without it, the parameter would be assigned to itself and
        ' the field would stay unchanged.
        Me.業務ID = 業務ID
        Me.集計用業務ID = 集計用業務ID
        ' VB names are case-insensitive, so the parameter 指示書No still hides the field 指示書NO. This
        ' is why Me. is needed here too.
        Me.指示書NO = 指示書No
        Me.集計用指示書NO = 集計用指示書No
        Me.見積書1NO = 見積書1NO
        Me.見積書2NO = 見積書2NO
        Me.見積書3NO = 見積書3NO
        Me.見積書4NO = 見積書4NO
        Me.見積書NO = 見積書NO
        Me.顧客ID = 顧客ID
        Me.担当者ID = 担当者ID
        Me.メーカー = メーカー
        Me.メーカー部署 = メーカー部署
        Me.顧客担当者 = 顧客担当者
        Me.JOBname = JOBname
        Me.受注日 = 受注日
        Me.最終納入日 = 最終納入日
        Me.納入方法 = 納入方法
        Me.納入終了日 = 納入終了日
        Me.作業終了日 = 作業終了日
        Me.集計日 = 集計日
        Me.区分３_3Dデザイン = 区分３_3Dデザイン
        Me.区分３_3D機構設計 = 区分３_3D機構設計
        Me.区分３_3Dvivid = 区分３_3Dvivid
        Me.区分３_3D = 区分３_3D
        Me.区分３_光造形 = 区分３_光造形
        Me.区分３_注型 = 区分３_注型
        Me.区分３_注型品 = 区分３_注型品
        Me.区分３_塗装 = 区分３_塗装
        Me.区分３_金型 = 区分３_金型
        Me.区分３_簡易型 = 区分３_簡易型
        Me.区分３_成形品 = 区分３_成形品
        Me.区分３_パーツ = 区分３_パーツ
        Me.区分３_その他 = 区分３_その他
        Me.区分３ = 区分３
        Me.社員ID = 社員ID
        Me.内製or外注 = 内製or外注
        Me.備考 = 備考
        Me.終了 = 終了
        Me.チャージID = チャージID
        Me.内 = 内
        Me.外 = 外
        Me.内製造形なし = 内製造形なし
        Me.内製注型なし = 内製注型なし
        Me.売上伝票不要 = 売上伝票不要
        Me.サンプル = サンプル
        Me.検収後無償 = 検収後無償
        Me.見積金額 = 見積金額
        Me.入力日 = 入力日
        Me.外注費 = 外注費
        Me.データフォルダ = データフォルダ
        Me.入手資料ID1 = 入手資料ID1
        Me.入手資料ID2 = 入手資料ID2
        Me.入手資料ID3 = 入手資料ID3
        Me.入手資料ID4 = 入手資料ID4
        Me.工程概要ID1 = 工程概要ID1
        Me.工程概要ID2 = 工程概要ID2
        Me.工程概要ID3 = 工程概要ID3
        Me.工程概要ID4 = 工程概要ID4
        Me.工程概要ID5 = 工程概要ID5
        Me.売上連絡用メモ = 売上連絡用メモ
    End Sub

    ' ****************************************************
    '   データを値をセットする
    ' ****************************************************
    Public Overrides Sub SetValue(valueSet As DataRow)

        ' ここで具体的な値セットを行う
        Me.業務ID = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.業務ID), Integer)
        ' Each line asks the inherited GetValue for the column described by the matching shared
        ' descriptor, then unboxes the result with DirectCast. DirectCast does no conversion. The
        ' stored object must already be exactly the target type or Nothing, so a column that
        ' arrives as, say, a Long instead of an Integer throws InvalidCastException and leaves the
        ' fields before it already overwritten.
        Me.集計用業務ID = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.集計用業務ID), Nullable(Of Integer))
        ' String columns are cast to String. Whether an empty column reaches this line as Nothing
        ' or as some other marker depends on GetValue, and anything other than a String or Nothing
        ' makes the cast fail.
        Me.指示書NO = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.指示書NO), String)
        Me.集計用指示書NO = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.集計用指示書NO), String)
        Me.見積書1NO = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.見積書1NO), String)
        Me.見積書2NO = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.見積書2NO), String)
        Me.見積書3NO = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.見積書3NO), String)
        Me.見積書4NO = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.見積書4NO), String)
        Me.見積書NO = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.見積書NO), String)
        ' The nullable integer columns are cast to Nullable(Of Integer). This succeeds for a boxed
        ' Integer, giving HasValue True, and for Nothing, giving no value.
        Me.顧客ID = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.顧客ID), Nullable(Of Integer))
        Me.担当者ID = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.担当者ID), Nullable(Of Integer))
        Me.メーカー = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.メーカー), String)
        Me.メーカー部署 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.メーカー部署), String)
        Me.顧客担当者 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.顧客担当者), String)
        Me.JOBname = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.JOBname), String)
        ' Timestamp columns must come back as boxed DateTime values for this cast to work, because
        ' DirectCast will not parse a date string.
        Me.受注日 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.受注日), Nullable(Of DateTime))
        Me.最終納入日 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.最終納入日), Nullable(Of DateTime))
        Me.納入方法 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.納入方法), String)
        Me.納入終了日 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.納入終了日), Nullable(Of DateTime))
        Me.作業終了日 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.作業終了日), Nullable(Of DateTime))
        Me.集計日 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.集計日), Nullable(Of DateTime))
        ' The 区分３_ category counts are copied in the same order as the descriptors. Changing that
        ' order changes nothing, because each line names its own descriptor.
        Me.区分３_3Dデザイン = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_3Dデザイン), Nullable(Of Integer))
        Me.区分３_3D機構設計 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_3D機構設計), Nullable(Of Integer))
        Me.区分３_3Dvivid = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_3Dvivid), Nullable(Of Integer))
        Me.区分３_3D = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_3D), Nullable(Of Integer))
        Me.区分３_光造形 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_光造形), Nullable(Of Integer))
        Me.区分３_注型 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_注型), Nullable(Of Integer))
        Me.区分３_注型品 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_注型品), Nullable(Of Integer))
        Me.区分３_塗装 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_塗装), Nullable(Of Integer))
        Me.区分３_金型 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_金型), Nullable(Of Integer))
        Me.区分３_簡易型 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_簡易型), Nullable(Of Integer))
        Me.区分３_成形品 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_成形品), Nullable(Of Integer))
        Me.区分３_パーツ = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_パーツ), Nullable(Of Integer))
        Me.区分３_その他 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３_その他), Nullable(Of Integer))
        ' The text column 区分３ is read independently of the integer 区分３_ columns above it.
        Me.区分３ = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.区分３), String)
        Me.社員ID = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.社員ID), Nullable(Of Integer))
        Me.内製or外注 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.内製or外注), String)
        Me.備考 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.備考), String)
        ' Boolean columns must arrive as boxed Boolean values or Nothing. A numeric 0 or 1 would
        ' fail the cast.
        Me.終了 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.終了), Nullable(Of Boolean))
        Me.チャージID = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.チャージID), Nullable(Of Integer))
        Me.内 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.内), Nullable(Of Boolean))
        Me.外 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.外), Nullable(Of Boolean))
        Me.内製造形なし = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.内製造形なし), Nullable(Of Boolean))
        Me.内製注型なし = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.内製注型なし), Nullable(Of Boolean))
        Me.売上伝票不要 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.売上伝票不要), Nullable(Of Boolean))
        Me.サンプル = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.サンプル), Nullable(Of Boolean))
        Me.検収後無償 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.検収後無償), Nullable(Of Boolean))
        ' The amount columns 見積金額 and 外注費 use the same Nullable(Of Integer) cast as the ID
        ' columns.
        Me.見積金額 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.見積金額), Nullable(Of Integer))
        Me.入力日 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.入力日), Nullable(Of DateTime))
        Me.外注費 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.外注費), Nullable(Of Integer))
        Me.データフォルダ = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.データフォルダ), String)
        Me.入手資料ID1 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.入手資料ID1), String)
        Me.入手資料ID2 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.入手資料ID2), String)
        Me.入手資料ID3 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.入手資料ID3), String)
        Me.入手資料ID4 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.入手資料ID4), String)
        Me.工程概要ID1 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.工程概要ID1), String)
        Me.工程概要ID2 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.工程概要ID2), String)
        Me.工程概要ID3 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.工程概要ID3), String)
        Me.工程概要ID4 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.工程概要ID4), String)
        Me.工程概要ID5 = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.工程概要ID5), String)
        ' This is the last column. Fields are set one by one with no rollback, so an exception
        ' partway through leaves the object half updated.
        Me.売上連絡用メモ = DirectCast(Me.GetValue(valueSet, 業務マスターTableFieldsType.売上連絡用メモ), String)
    End Sub

    ' ****************************************************
    '   データをフィールドの値リストで返す
    ' ****************************************************
    Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
        ' A fresh list is built on every call, so callers may change it without touching this
        ' object's fields.
        Dim values As New List(Of FieldValueType)

        ' The entries follow the descriptor order in 業務マスターTableFieldsType. A consumer that builds
        ' column lists from this list sees the columns in that order.
        With values
            ' ここで具体的な値をリストに積み込む
            .Add(New FieldValueType(業務マスターTableFieldsType.業務ID, Me.業務ID))
            .Add(New FieldValueType(業務マスターTableFieldsType.集計用業務ID, Me.集計用業務ID))
            .Add(New FieldValueType(業務マスターTableFieldsType.指示書NO, Me.指示書NO))
            .Add(New FieldValueType(業務マスターTableFieldsType.集計用指示書NO, Me.集計用指示書NO))
            .Add(New FieldValueType(業務マスターTableFieldsType.見積書1NO, Me.見積書1NO))
            .Add(New FieldValueType(業務マスターTableFieldsType.見積書2NO, Me.見積書2NO))
            .Add(New FieldValueType(業務マスターTableFieldsType.見積書3NO, Me.見積書3NO))
            .Add(New FieldValueType(業務マスターTableFieldsType.見積書4NO, Me.見積書4NO))
            .Add(New FieldValueType(業務マスターTableFieldsType.見積書NO, Me.見積書NO))
            .Add(New FieldValueType(業務マスターTableFieldsType.顧客ID, Me.顧客ID))
            .Add(New FieldValueType(業務マスターTableFieldsType.担当者ID, Me.担当者ID))
            .Add(New FieldValueType(業務マスターTableFieldsType.メーカー, Me.メーカー))
            .Add(New FieldValueType(業務マスターTableFieldsType.メーカー部署, Me.メーカー部署))
            .Add(New FieldValueType(業務マスターTableFieldsType.顧客担当者, Me.顧客担当者))
            .Add(New FieldValueType(業務マスターTableFieldsType.JOBname, Me.JOBname))
            ' Nullable fields are handed over as they are. A date with no value is passed on as an
            ' empty Nullable, and FieldValueType decides how to write it.
            .Add(New FieldValueType(業務マスターTableFieldsType.受注日, Me.受注日))
            .Add(New FieldValueType(業務マスターTableFieldsType.最終納入日, Me.最終納入日))
            .Add(New FieldValueType(業務マスターTableFieldsType.納入方法, Me.納入方法))
            .Add(New FieldValueType(業務マスターTableFieldsType.納入終了日, Me.納入終了日))
            .Add(New FieldValueType(業務マスターTableFieldsType.作業終了日, Me.作業終了日))
            .Add(New FieldValueType(業務マスターTableFieldsType.集計日, Me.集計日))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_3Dデザイン, Me.区分３_3Dデザイン))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_3D機構設計, Me.区分３_3D機構設計))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_3Dvivid, Me.区分３_3Dvivid))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_3D, Me.区分３_3D))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_光造形, Me.区分３_光造形))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_注型, Me.区分３_注型))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_注型品, Me.区分３_注型品))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_塗装, Me.区分３_塗装))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_金型, Me.区分３_金型))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_簡易型, Me.区分３_簡易型))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_成形品, Me.区分３_成形品))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_パーツ, Me.区分３_パーツ))
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３_その他, Me.区分３_その他))
            ' 区分３ follows the thirteen 区分３_ entries, just as it does in the descriptor list.
            .Add(New FieldValueType(業務マスターTableFieldsType.区分３, Me.区分３))
            .Add(New FieldValueType(業務マスターTableFieldsType.社員ID, Me.社員ID))
            .Add(New FieldValueType(業務マスターTableFieldsType.内製or外注, Me.内製or外注))
            .Add(New FieldValueType(業務マスターTableFieldsType.備考, Me.備考))
            .Add(New FieldValueType(業務マスターTableFieldsType.終了, Me.終了))
            .Add(New FieldValueType(業務マスターTableFieldsType.チャージID, Me.チャージID))
            .Add(New FieldValueType(業務マスターTableFieldsType.内, Me.内))
            .Add(New FieldValueType(業務マスターTableFieldsType.外, Me.外))
            .Add(New FieldValueType(業務マスターTableFieldsType.内製造形なし, Me.内製造形なし))
            .Add(New FieldValueType(業務マスターTableFieldsType.内製注型なし, Me.内製注型なし))
            .Add(New FieldValueType(業務マスターTableFieldsType.売上伝票不要, Me.売上伝票不要))
            .Add(New FieldValueType(業務マスターTableFieldsType.サンプル, Me.サンプル))
            .Add(New FieldValueType(業務マスターTableFieldsType.検収後無償, Me.検収後無償))
            .Add(New FieldValueType(業務マスターTableFieldsType.見積金額, Me.見積金額))
            .Add(New FieldValueType(業務マスターTableFieldsType.入力日, Me.入力日))
            .Add(New FieldValueType(業務マスターTableFieldsType.外注費, Me.外注費))
            .Add(New FieldValueType(業務マスターTableFieldsType.データフォルダ, Me.データフォルダ))
            .Add(New FieldValueType(業務マスターTableFieldsType.入手資料ID1, Me.入手資料ID1))
            .Add(New FieldValueType(業務マスターTableFieldsType.入手資料ID2, Me.入手資料ID2))
            .Add(New FieldValueType(業務マスターTableFieldsType.入手資料ID3, Me.入手資料ID3))
            .Add(New FieldValueType(業務マスターTableFieldsType.入手資料ID4, Me.入手資料ID4))
            .Add(New FieldValueType(業務マスターTableFieldsType.工程概要ID1, Me.工程概要ID1))
            .Add(New FieldValueType(業務マスターTableFieldsType.工程概要ID2, Me.工程概要ID2))
            .Add(New FieldValueType(業務マスターTableFieldsType.工程概要ID3, Me.工程概要ID3))
            .Add(New FieldValueType(業務マスターTableFieldsType.工程概要ID4, Me.工程概要ID4))
            .Add(New FieldValueType(業務マスターTableFieldsType.工程概要ID5, Me.工程概要ID5))
            ' The list ends here with 61 entries, matching the 61 fields and 61 descriptors. A
            ' column left out here would silently be missing from every value list this object
            ' produces.
            .Add(New FieldValueType(業務マスターTableFieldsType.売上連絡用メモ, Me.売上連絡用メモ))
        End With

        ' The caller receives the list it built, not a cached instance.
        Return values
    End Function

End Class

''' <summary>
''' Provides one shared read-only FieldType descriptor per table column. Both SetValue and
''' ToFieldsValueList use these descriptors as the keys that tie each field to its column. Because
''' they are Shared ReadOnly, every record object points to the same descriptor instances.
''' </summary>
Public Class 業務マスターTableFieldsType
    Implements ITableFields

    ' *****************************************************
    '   テーブルフィールド情報
    ' *****************************************************
    Public Shared ReadOnly 業務ID As New FieldType("業務id", FieldType.fieldTypes._INTEGER, True, True, "業務ID")
    ''' <summary>
    ''' The first argument is the lower-case column name, which matches how PostgreSQL stores
    ''' identifiers that were not quoted. For example, 集計用業務ID is looked up as 集計用業務id, while the
    ''' last argument keeps the mixed-case label.
    ''' </summary>
    Public Shared ReadOnly 集計用業務ID As New FieldType("集計用業務id", FieldType.fieldTypes._INTEGER, False, False, "集計用業務ID")
    Public Shared ReadOnly 指示書NO As New FieldType("指示書no", FieldType.fieldTypes._CHARACTER, False, False, "指示書NO")
    Public Shared ReadOnly 集計用指示書NO As New FieldType("集計用指示書no", FieldType.fieldTypes._CHARACTER, False, False, "集計用指示書NO")
    Public Shared ReadOnly 見積書1NO As New FieldType("見積書1no", FieldType.fieldTypes._CHARACTER, False, False, "見積書1NO")
    Public Shared ReadOnly 見積書2NO As New FieldType("見積書2no", FieldType.fieldTypes._CHARACTER, False, False, "見積書2NO")
    Public Shared ReadOnly 見積書3NO As New FieldType("見積書3no", FieldType.fieldTypes._CHARACTER, False, False, "見積書3NO")
    Public Shared ReadOnly 見積書4NO As New FieldType("見積書4no", FieldType.fieldTypes._CHARACTER, False, False, "見積書4NO")
    Public Shared ReadOnly 見積書NO As New FieldType("見積書no", FieldType.fieldTypes._CHARACTER, False, False, "見積書NO")
    Public Shared ReadOnly 顧客ID As New FieldType("顧客id", FieldType.fieldTypes._INTEGER, False, False, "顧客ID")
    Public Shared ReadOnly 担当者ID As New FieldType("担当者id", FieldType.fieldTypes._INTEGER, False, False, "担当者ID")
    Public Shared ReadOnly メーカー As New FieldType("メーカー", FieldType.fieldTypes._CHARACTER, False, False, "メーカー")
    Public Shared ReadOnly メーカー部署 As New FieldType("メーカー部署", FieldType.fieldTypes._CHARACTER, False, False, "メーカー部署")
    Public Shared ReadOnly 顧客担当者 As New FieldType("顧客担当者", FieldType.fieldTypes._CHARACTER, False, False, "顧客担当者")
    ''' <summary>
    ''' Shows the case folding on a Latin name: the column is jobname, while both the field and the
    ''' label keep JOBname.
    ''' </summary>
    Public Shared ReadOnly JOBname As New FieldType("jobname", FieldType.fieldTypes._CHARACTER, False, False, "JOBname")
    Public Shared ReadOnly 受注日 As New FieldType("受注日", FieldType.fieldTypes._TIMESTAMP, False, False, "受注日")
    Public Shared ReadOnly 最終納入日 As New FieldType("最終納入日", FieldType.fieldTypes._TIMESTAMP, False, False, "最終納入日")
    Public Shared ReadOnly 納入方法 As New FieldType("納入方法", FieldType.fieldTypes._CHARACTER, False, False, "納入方法")
    Public Shared ReadOnly 納入終了日 As New FieldType("納入終了日", FieldType.fieldTypes._TIMESTAMP, False, False, "納入終了日")
    Public Shared ReadOnly 作業終了日 As New FieldType("作業終了日", FieldType.fieldTypes._TIMESTAMP, False, False, "作業終了日")
    Public Shared ReadOnly 集計日 As New FieldType("集計日", FieldType.fieldTypes._TIMESTAMP, False, False, "集計日")
    ''' <summary>
    ''' The column name keeps the full-width parentheses and lower-cases 3D to 3d, giving
    ''' 区分３（3dデザイン）. The label keeps 区分３（3Dデザイン）, and the VB member 区分３_3Dデザイン uses an underscore.
    ''' </summary>
    Public Shared ReadOnly 区分３_3Dデザイン As New FieldType("区分３（3dデザイン）", FieldType.fieldTypes._INTEGER, False, False, "区分３（3Dデザイン）")
    Public Shared ReadOnly 区分３_3D機構設計 As New FieldType("区分３（3d機構設計）", FieldType.fieldTypes._INTEGER, False, False, "区分３（3D機構設計）")
    Public Shared ReadOnly 区分３_3Dvivid As New FieldType("区分３（3dvivid）", FieldType.fieldTypes._INTEGER, False, False, "区分３（3Dvivid）")
    Public Shared ReadOnly 区分３_3D As New FieldType("区分３（3d）", FieldType.fieldTypes._INTEGER, False, False, "区分３（3D）")
    Public Shared ReadOnly 区分３_光造形 As New FieldType("区分３（光造形）", FieldType.fieldTypes._INTEGER, False, False, "区分３（光造形）")
    Public Shared ReadOnly 区分３_注型 As New FieldType("区分３（注型）", FieldType.fieldTypes._INTEGER, False, False, "区分３（注型）")
    Public Shared ReadOnly 区分３_注型品 As New FieldType("区分３（注型品）", FieldType.fieldTypes._INTEGER, False, False, "区分３（注型品）")
    Public Shared ReadOnly 区分３_塗装 As New FieldType("区分３（塗装）", FieldType.fieldTypes._INTEGER, False, False, "区分３（塗装）")
    Public Shared ReadOnly 区分３_金型 As New FieldType("区分３（金型）", FieldType.fieldTypes._INTEGER, False, False, "区分３（金型）")
    Public Shared ReadOnly 区分３_簡易型 As New FieldType("区分３（簡易型）", FieldType.fieldTypes._INTEGER, False, False, "区分３（簡易型）")
    Public Shared ReadOnly 区分３_成形品 As New FieldType("区分３（成形品）", FieldType.fieldTypes._INTEGER, False, False, "区分３（成形品）")
    Public Shared ReadOnly 区分３_パーツ As New FieldType("区分３（パーツ）", FieldType.fieldTypes._INTEGER, False, False, "区分３（パーツ）")
    Public Shared ReadOnly 区分３_その他 As New FieldType("区分３（その他）", FieldType.fieldTypes._INTEGER, False, False, "区分３（その他）")
    ''' <summary>
    ''' 区分３ is the only descriptor in the 区分３ group that has the _CHARACTER kind. The thirteen
    ''' bracketed variants above it are _INTEGER.
    ''' </summary>
    Public Shared ReadOnly 区分３ As New FieldType("区分３", FieldType.fieldTypes._CHARACTER, False, False, "区分３")
    Public Shared ReadOnly 社員ID As New FieldType("社員id", FieldType.fieldTypes._INTEGER, False, False, "社員ID")
    Public Shared ReadOnly 内製or外注 As New FieldType("内製or外注", FieldType.fieldTypes._CHARACTER, False, False, "内製or外注")
    Public Shared ReadOnly 備考 As New FieldType("備考", FieldType.fieldTypes._CHARACTER, False, False, "備考")
    ''' <summary>
    ''' _BOOLEAN descriptors pair with the Nullable(Of Boolean) fields, and each name is identical
    ''' in the column, the label and the member.
    ''' </summary>
    Public Shared ReadOnly 終了 As New FieldType("終了", FieldType.fieldTypes._BOOLEAN, False, False, "終了")
    Public Shared ReadOnly チャージID As New FieldType("チャージid", FieldType.fieldTypes._INTEGER, False, False, "チャージID")
    Public Shared ReadOnly 内 As New FieldType("内", FieldType.fieldTypes._BOOLEAN, False, False, "内")
    Public Shared ReadOnly 外 As New FieldType("外", FieldType.fieldTypes._BOOLEAN, False, False, "外")
    Public Shared ReadOnly 内製造形なし As New FieldType("内製造形なし", FieldType.fieldTypes._BOOLEAN, False, False, "内製造形なし")
    Public Shared ReadOnly 内製注型なし As New FieldType("内製注型なし", FieldType.fieldTypes._BOOLEAN, False, False, "内製注型なし")
    Public Shared ReadOnly 売上伝票不要 As New FieldType("売上伝票不要", FieldType.fieldTypes._BOOLEAN, False, False, "売上伝票不要")
    Public Shared ReadOnly サンプル As New FieldType("サンプル", FieldType.fieldTypes._BOOLEAN, False, False, "サンプル")
    Public Shared ReadOnly 検収後無償 As New FieldType("検収後無償", FieldType.fieldTypes._BOOLEAN, False, False, "検収後無償")
    Public Shared ReadOnly 見積金額 As New FieldType("見積金額", FieldType.fieldTypes._INTEGER, False, False, "見積金額")
    Public Shared ReadOnly 入力日 As New FieldType("入力日", FieldType.fieldTypes._TIMESTAMP, False, False, "入力日")
    Public Shared ReadOnly 外注費 As New FieldType("外注費", FieldType.fieldTypes._INTEGER, False, False, "外注費")
    Public Shared ReadOnly データフォルダ As New FieldType("データフォルダ", FieldType.fieldTypes._CHARACTER, False, False, "データフォルダ")
    ''' <summary>
    ''' Names that end in ID plus a digit fold to id plus the digit in the column name, so 入手資料ID1
    ''' becomes 入手資料id1.
    ''' </summary>
    Public Shared ReadOnly 入手資料ID1 As New FieldType("入手資料id1", FieldType.fieldTypes._CHARACTER, False, False, "入手資料ID1")
    Public Shared ReadOnly 入手資料ID2 As New FieldType("入手資料id2", FieldType.fieldTypes._CHARACTER, False, False, "入手資料ID2")
    Public Shared ReadOnly 入手資料ID3 As New FieldType("入手資料id3", FieldType.fieldTypes._CHARACTER, False, False, "入手資料ID3")
    Public Shared ReadOnly 入手資料ID4 As New FieldType("入手資料id4", FieldType.fieldTypes._CHARACTER, False, False, "入手資料ID4")
    Public Shared ReadOnly 工程概要ID1 As New FieldType("工程概要id1", FieldType.fieldTypes._CHARACTER, False, False, "工程概要ID1")
    Public Shared ReadOnly 工程概要ID2 As New FieldType("工程概要id2", FieldType.fieldTypes._CHARACTER, False, False, "工程概要ID2")
    Public Shared ReadOnly 工程概要ID3 As New FieldType("工程概要id3", FieldType.fieldTypes._CHARACTER, False, False, "工程概要ID3")
    Public Shared ReadOnly 工程概要ID4 As New FieldType("工程概要id4", FieldType.fieldTypes._CHARACTER, False, False, "工程概要ID4")
    Public Shared ReadOnly 工程概要ID5 As New FieldType("工程概要id5", FieldType.fieldTypes._CHARACTER, False, False, "工程概要ID5")
    ''' <summary>
    ''' This is the last descriptor. Its position must stay matched to the last entry added in
    ''' ToFieldsValueList, so that consumers which walk both in order stay aligned.
    ''' </summary>
    Public Shared ReadOnly 売上連絡用メモ As New FieldType("売上連絡用メモ", FieldType.fieldTypes._CHARACTER, False, False, "売上連絡用メモ")
End Class

End Namespace
