Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 日報データテーブルのアクセサ
    ''' </summary>
    Public Class 日報データテーブルTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 日報データテーブルTableDataSetType)
        ''' <summary>
        ''' Table name the base accessor queries.
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "日報データテーブル"
        ''' <summary>
        ''' Public copy of the table name, for use by other code.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME
        ''' <summary>
        ''' Shared controller instance, created once for the type and reused by every accessor
        ''' instance.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 日報データテーブルTableDataSetType) = New 日報データテーブルDataSetControler()

        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' Hands the connection, controller and table name to the base, which runs every query
            ' built below.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' Selectの結果を取得する関数。
        ''' </summary>
        Public Overloads Function getData() As List(Of 日報データテーブルTableDataSetType)
            ' Returns the rows from the latest select on this instance.
            Return _getData()
        End Function
        ''' <summary>
        ''' SelectAllで取得したデータセットより指定されたインデックスのデータを返します
        ''' </summary>
        ''' <param name="index">取得したいデータのインデックス</param>
        Public Overloads Function getData(ByVal index As Integer) As 日報データテーブルTableDataSetType
            ' Index into that latest result. It is ordered by whichever order the last select
            ' used.
            Return _getData(index)
        End Function

        ''' <summary>
        ''' 指定するOrder句を返します
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)
            Dim orders As New List(Of OrderParamType)

            ' A full select orders by 工数ID ascending, giving a stable order for index-based reads.
            orders.Add(New OrderParamType(日報データテーブルTableFieldsType.工数ID, OrderParamType.OrderPatterns._ASC))

            Return orders
        End Function
        '--------------------------------------------------------------
        'キーを引数として、Selectメソッドを実行する関数。
        'Public関数として用意しておく事となります。
        '--------------------------------------------------------------
        ''' <summary>
        ''' 日報データテーブルから、選択されたレコードを検索する
        ''' </summary>
        Public Function SelectByKey(ByVal 工数ID As Integer) As Boolean
            'キーの設定
            Dim keys As New List(Of KeyParamType)
            ' One equality key on 工数ID, passed to the base as a typed Integer.
            keys.Add(New KeyParamType(日報データテーブルTableFieldsType.工数ID, KeyParamType.ConditionPatterns._EQUAL, 工数ID))

            'Selectコマンドの実行
            Return [Select](keys)
        End Function

        ''' <summary>
        ''' キーを引数とし、選択されたレコードの情報を更新する
        ''' </summary>
        Public Function UpdateByKey(ByVal 工数ID As Integer, ByVal updateDatas As List(Of FieldValueType)) As Integer
            'Keyを作成
            Dim keys As New List(Of KeyParamType)
            ' Same key as SelectByKey. The update applies updateDatas to matching rows, and the
            ' base's Integer result is returned.
            keys.Add(New KeyParamType(日報データテーブルTableFieldsType.工数ID, KeyParamType.ConditionPatterns._EQUAL, 工数ID))

            'update文実行
            Return Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' キーを引数とし、選択されたレコードを削除する
        ''' </summary>
        Public Function DeleteByKey(ByVal 工数ID As Integer) As Integer
            Dim keys As New List(Of KeyParamType)
            ' Delete by the same 工数ID equality key.
            keys.Add(New KeyParamType(日報データテーブルTableFieldsType.工数ID, KeyParamType.ConditionPatterns._EQUAL, 工数ID))

            Return Delete(keys)
        End Function

        ''' <summary>
        ''' 社員IDと期間を条件として日報データを検索する
        ''' </summary>
        Public Function SelectByIdAndDay(ByVal 社員ID As Integer, ByVal 開始時刻 As DateTime, ByVal 終了時刻 As DateTime) As Boolean

            Dim keys As New List(Of KeyParamType)
            ' The three keys are combined into a single condition. The employee must match and the
            ' whole record must lie inside the window.
            keys.Add(New KeyParamType(日報データテーブルTableFieldsType.社員ID, KeyParamType.ConditionPatterns._EQUAL, 社員ID))
            ' A record starting before 開始時刻 is excluded even if it runs into the window. With a
            ' window of 9:00–18:00, a record from 8:30 to 10:00 fails this check.
            keys.Add(New KeyParamType(日報データテーブルTableFieldsType.開始時刻, KeyParamType.ConditionPatterns._MORE_AND_EQUAL, 開始時刻))
            ' A record must also end by 終了時刻. A record whose 終了時刻 is NULL cannot satisfy this
            ' comparison, so it is left out here; SelectByIdAndDay2 handles that case.
            keys.Add(New KeyParamType(日報データテーブルTableFieldsType.終了時刻, KeyParamType.ConditionPatterns._LESS_AND_EQUAL, 終了時刻))

            Dim orders As New List(Of OrderParamType)
            ' Results come back in start-time order, so consecutive records of the day follow each
            ' other.
            orders.Add(New OrderParamType(日報データテーブルTableFieldsType.開始時刻, OrderParamType.OrderPatterns._ASC))

            ' The key-and-order overload of Select leaves quoting of the DateTime values to the
            ' base.
            Return [Select](keys, orders)
        End Function

        ''' <summary>
        ''' Same window as SelectByIdAndDay, but also includes open records whose end time is NULL,
        ''' as long as they started by 終了時刻.
        ''' </summary>
        Public Function SelectByIdAndDay2(ByVal 社員ID As Integer, ByVal 開始時刻 As DateTime, ByVal 終了時刻 As DateTime) As Boolean

            ' {2} appears twice: once as the end-time bound and once as the start-time bound for
            ' open records. The DateTime values are formatted by String.Format's default
            ' conversion under the current culture, so the literal text the database receives
            ' follows that culture.
            Dim conditions As String = String.Format("社員id = {0} AND 開始時刻 >= '{1}' AND ((終了時刻 <= '{2}') OR ((終了時刻 IS NULL) and (開始時刻 <= '{2}')))", 社員ID, 開始時刻, 終了時刻)

            Dim orders As New List(Of OrderParamType)
            orders.Add(New OrderParamType(日報データテーブルTableFieldsType.開始時刻, OrderParamType.OrderPatterns._ASC))

            Return [Select](conditions, orders)
        End Function

        ''' <summary>
        ''' Finds records that overlap the window rather than lie inside it. appendSQL is placed
        ''' verbatim at the end of the condition.
        ''' </summary>
        Public Function SelectByIdAndDay3(ByVal 社員ID As Integer, ByVal 開始時刻 As DateTime, ByVal 終了時刻 As DateTime, ByVal appendSQL As String) As Boolean

            ' The record's start must be before the window end, and the record's end must be after
            ' the window start. With a window of 9:00–12:00, a record from 11:00 to 13:00 matches.
            ' A record starting at exactly 12:00 does not, because the comparisons are strict.
            Const conditionFormat As String = "社員id = {0} AND 開始時刻 < '{1}' AND 終了時刻 > '{2}' {3}"

            ' The arguments are deliberately swapped: {1} receives 終了時刻 and {2} receives 開始時刻 to
            ' form the overlap test. appendSQL follows a space and must carry its own leading AND
            ' or OR to form valid SQL.
            Dim conditions As String = String.Format(conditionFormat, 社員ID, 終了時刻, 開始時刻, appendSQL)

            Dim orders As New List(Of OrderParamType)
            orders.Add(New OrderParamType(日報データテーブルTableFieldsType.開始時刻, OrderParamType.OrderPatterns._ASC))

            ' Passes the finished condition text together with the start-time ordering to the
            ' string overload of Select.
            Return [Select](conditions, orders)
        End Function

    End Class

    ''' <summary>
    ''' 日報データテーブルデータセットコントローラー
    ''' </summary>
    Friend Class 日報データテーブルDataSetControler
        Inherits DataSetControler(Of 日報データテーブルTableDataSetType)

        ''' <summary>
        ''' Empty constructor. All behavior comes from DataSetControler for this row type.
        ''' </summary>
        Protected Friend Sub New()
        End Sub

    End Class
End Namespace
