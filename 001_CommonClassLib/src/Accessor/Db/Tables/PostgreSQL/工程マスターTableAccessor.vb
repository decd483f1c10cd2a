Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 工程マスターテーブルのアクセサ
    ''' </summary>
    Public Class 工程マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 工程マスターTableDataSetType)
        ''' <summary>
        ''' Table name handed to the base constructor. The base accessor uses it as the target of
        ''' its SQL, so it must match the database table exactly.
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "工程マスター"
        ''' <summary>
        ''' Public copy of the same name, so other code can refer to this table without repeating
        ''' the literal.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME
        ''' <summary>
        ''' One controller instance is created when the class is first used. Every
        ''' 工程マスターTableAccessor shares it and passes it to the base on construction.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 工程マスターTableDataSetType) = New 工程マスターDataSetControler()

        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' The base receives the connection accessor, the shared controller and the table name.
            ' The methods below only build keys and orders; running the SQL and holding the result
            ' are left to the base.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub
        ''' <summary>
        ''' Selectの結果を取得する関数。
        ''' </summary>
        Public Overloads Function getData() As List(Of 工程マスターTableDataSetType)
            ' Returns what the base holds from the most recent select. Run a Select method first,
            ' or the list reflects an earlier query.
            Return _getData()
        End Function

        ''' <summary>
        ''' SelectAllで取得したデータセットより指定されたインデックスのデータを返します
        ''' </summary>
        ''' <param name="index">取得したいデータのインデックス</param>
        Public Overloads Function getData(ByVal index As Integer) As 工程マスターTableDataSetType
            ' The index counts positions in that stored result, so it depends on the sort order
            ' the last select used.
            Return _getData(index)
        End Function

        ''' <summary>
        ''' 指定するOrder句を返します
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)
            Dim orders As New List(Of OrderParamType)

            ' Sorting ascending by 工程ID gives a repeatable row order. That keeps index-based
            ' getData calls pointing at the same rows across loads.
            orders.Add(New OrderParamType(工程マスターTableFieldsType.工程ID, OrderParamType.OrderPatterns._ASC))

            Return orders
        End Function

        '--------------------------------------------------------------
        'キーを引数として、Selectメソッドを実行する関数。
        'Public関数として用意しておく事となります。
        '--------------------------------------------------------------
        ''' <summary>
        ''' 工程マスターテーブルから、工程マスターを検索するメソッド
        ''' </summary>
        ''' <param name="工程ID">検索対象の工程ID</param>
        ''' <returns>検索した結果。マッチが存在する場合はTrue</returns>
        Public Function SelectByKey(ByVal 工程ID As Integer) As Boolean
            'キーの設定
            Dim keys As New List(Of KeyParamType)
            ' A single equality key on 工程ID. The Integer goes to the base as a typed key value
            ' rather than being pasted into SQL text here.
            keys.Add(New KeyParamType(工程マスターTableFieldsType.工程ID, KeyParamType.ConditionPatterns._EQUAL, 工程ID))

            'Selectコマンドの実行
            Return [Select](keys)
        End Function

        ''' <summary>
        ''' 取得しているデータを一括更新する関数
        ''' </summary>
        Public Function UpdateByKey(ByVal 工程ID As Integer, ByVal updateDatas As List(Of FieldValueType)) As Integer
            'Keyを作成
            Dim keys As New List(Of KeyParamType)
            ' Uses the same key as SelectByKey, so the update targets the rows SelectByKey would
            ' find. updateDatas names the columns and their new values, and the base's Integer
            ' result is returned unchanged.
            keys.Add(New KeyParamType(工程マスターTableFieldsType.工程ID, KeyParamType.ConditionPatterns._EQUAL, 工程ID))

            'update文実行
            Return Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' Delete文を実行する関数
        ''' </summary>
        Public Function DeleteByKey(ByVal 工程ID As Integer) As Integer
            Dim keys As New List(Of KeyParamType)
            ' Deletes with the same equality key. The base's Integer result is passed straight
            ' back to the caller.
            keys.Add(New KeyParamType(工程マスターTableFieldsType.工程ID, KeyParamType.ConditionPatterns._EQUAL, 工程ID))

            Return Delete(keys)
        End Function

    End Class

    ''' <summary>
    ''' 工程マスターテーブルデータセットコントローラー
    ''' </summary>
    Friend Class 工程マスターDataSetControler
        Inherits DataSetControler(Of 工程マスターTableDataSetType)

        ''' <summary>
        ''' Empty constructor: all behavior comes from DataSetControler. Protected Friend lets the
        ''' accessor in this assembly create the shared instance.
        ''' </summary>
        Protected Friend Sub New()
        End Sub

    End Class
End Namespace
