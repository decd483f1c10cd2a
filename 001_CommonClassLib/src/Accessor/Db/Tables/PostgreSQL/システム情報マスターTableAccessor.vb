' Accesses the システム情報マスター table, keyed by the text column 日付変更時刻. The select, update and delete
' methods each wrap the given value in a single EQUAL key and pass it to the base builders, which
' write ':' named markers. SelectAll orders by 日付変更時刻 ascending. Rows are read back with getData
' from a controller shared by every instance, so the last Select through any instance decides what
' all of them see.
Imports CommonClassLib.Types.Db

Namespace Accessor.Db.Tables.PostgreSQL

    '--------------------------------------------------------------------------------------------------------------------
    Public Class システム情報マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of Types.Db.Tables.PostgreSQL.システム情報マスターTableDataSetType)

#Region "　Private Members"
        '　テーブル名
        Private Const TARGET_TABLE_NAME As String = "システム情報マスター"
        '　データセットコントローラー
        Private Shared DATASET_CONTROLER As IDataSetControler(Of Types.Db.Tables.PostgreSQL.システム情報マスターTableDataSetType) = New システム情報マスターDataSetControler
#End Region

        ''' <summary>コンストラクタ</summary>
        Public Sub New(accessor As PostgreSQLDbAccessor)
            ' All instances share DATASET_CONTROLER, so results from one instance's Select are
            ' visible through every other.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        '--------------------------------------------------------------------------------------------------------------------
        '　SELECT
        ''' <summary>データセットの取得</summary>
        ''' <returns>データセットを返す</returns>
        Public Function getData() As List(Of Types.Db.Tables.PostgreSQL.システム情報マスターTableDataSetType)
            Return _getData()
        End Function

        ''' <summary>データセットの取得</summary>
        ''' <param name="index">行インデックス</param>
        ''' <returns>データセットを返す</returns>
        Public Function getData(index As Integer) As Types.Db.Tables.PostgreSQL.システム情報マスターTableDataSetType
            Return _getData(index)
        End Function

        ''' <summary>全件取得の設定</summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)
            Dim _list As New List(Of OrderParamType)
            ' The only SelectAll sort term, 日付変更時刻 ascending.
            _list.Add(New OrderParamType(Types.Db.Tables.PostgreSQL.システム情報マスターTableFieldsType.日付変更時刻, OrderParamType.OrderPatterns._ASC))
            Return _list
        End Function

        ''' <summary>データの取得</summary>
        ''' <param name="日付変更時刻">日付変更時刻</param>
        Public Function SelectBy日付変更時刻(ByVal 日付変更時刻 As String) As Boolean
            'where周辺
            Dim keyParameter As New List(Of KeyParamType)
            ' This produces WHERE 1=1 AND "日付変更時刻" = :parameter0 with one bound value. It returns
            ' False if the select throws, and True otherwise, even when no row matches.
            keyParameter.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.システム情報マスターTableFieldsType.日付変更時刻, KeyParamType.ConditionPatterns._EQUAL, 日付変更時刻))

            '　処理の導線
            Return [Select](keyParameter)
        End Function

        '--------------------------------------------------------------------------------------------------------------------
        '　UPDATE
        ''' <summary>データの更新</summary>
        ''' <param name="日付変更時刻">キーとなる引数をセットする</param>
        ''' <param name="updateDatas">更新データ</param>
        ''' <returns>影響を受けた行数</returns>
        Public Function UpdateBy日付変更時刻(ByVal 日付変更時刻 As String, updateDatas As List(Of FieldValueType)) As Integer
            'where周辺
            Dim keyParameter As New List(Of KeyParamType)
            ' The key marker is numbered after the SET markers. With two non-oid update fields,
            ' the SET uses :parameter0 and :parameter1 and the key becomes :parameter2. The result
            ' is the affected-row count, or -1 on an exception.
            keyParameter.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.システム情報マスターTableFieldsType.日付変更時刻, KeyParamType.ConditionPatterns._EQUAL, 日付変更時刻))

            '　処理の導線
            Return [Update](keyParameter, updateDatas)
        End Function

        '--------------------------------------------------------------------------------------------------------------------
        '　DELETE
        ''' <summary>データの削除</summary>
        ''' <param name="日付変更時刻">キーとなる引数をセットする</param>
        ''' <returns>影響を受けた行数</returns>
        Public Function DeleteByKey(ByVal 日付変更時刻 As String) As Integer
            'where周辺
            Dim keyParameter As New List(Of KeyParamType)
            ' Deletes only rows whose 日付変更時刻 equals the value. The result is 0 when nothing
            ' matches and -1 on an exception.
            keyParameter.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.システム情報マスターTableFieldsType.日付変更時刻, KeyParamType.ConditionPatterns._EQUAL, 日付変更時刻))

            '　処理の導線
            Return [Delete](keyParameter)
        End Function

    End Class

    ''' <summary>
    ''' データセットコントローラークラス
    ''' </summary>
    Friend Class システム情報マスターDataSetControler
        Inherits DataSetControler(Of Types.Db.Tables.PostgreSQL.システム情報マスターTableDataSetType)

        ''' <summary>
        ''' Protected Friend, so creation stays inside this assembly. The Shared field makes the
        ''' only instance.
        ''' </summary>
        Protected Friend Sub New()
        End Sub
    End Class

End Namespace
