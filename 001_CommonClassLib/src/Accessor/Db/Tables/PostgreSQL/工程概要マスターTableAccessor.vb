Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 工程概要マスターテーブルのアクセサ
    ''' </summary>
    Public Class 工程概要マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 工程概要マスターTableDataSetType)
        ''' <summary>
        ''' Name of the table the base accessor targets; it must match the database table exactly.
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "工程概要マスター"
        ''' <summary>
        ''' Public alias of the table name, for callers that need to name this table without
        ''' duplicating the literal.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME
        ''' <summary>
        ''' Shared across all instances and created once per type, then passed into every base
        ''' construction.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 工程概要マスターTableDataSetType) = New 工程概要マスターDataSetControler()

        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' Wires the connection, the shared controller and the table name into the base, which
            ' builds and runs the SQL for the key-based methods below.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub
        ''' <summary>
        ''' Selectの結果を取得する関数。
        ''' </summary>
        Public Overloads Function getData() As List(Of 工程概要マスターTableDataSetType)
            ' Gives back the rows stored by the last Select call on this instance. Before any
            ' select, the content is whatever the base starts with.
            Return _getData()
        End Function

        ''' <summary>
        ''' SelectAllで取得したデータセットより指定されたインデックスのデータを返します
        ''' </summary>
        ''' <param name="index">取得したいデータのインデックス</param>
        Public Overloads Function getData(ByVal index As Integer) As 工程概要マスターTableDataSetType
            ' Position-based access into the stored result. Its meaning depends on the order the
            ' last select applied.
            Return _getData(index)
        End Function

        ''' <summary>
        ''' 指定するOrder句を返します
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)
            Dim orders As New List(Of OrderParamType)

            ' A full select sorts by the name column 工程概要名 rather than by the ID. Index positions
            ' therefore follow name order, and rows with equal names have no tiebreak set here.
            orders.Add(New OrderParamType(工程概要マスターTableFieldsType.工程概要名, OrderParamType.OrderPatterns._ASC))

            Return orders
        End Function

        '--------------------------------------------------------------
        'キーを引数として、Selectメソッドを実行する関数。
        'Public関数として用意しておく事となります。
        '--------------------------------------------------------------
        ''' <summary>
        ''' 工程概要マスターテーブルから、工程概要マスターを検索するメソッド
        ''' </summary>
        ''' <param name="工程概要ID">検索対象の工程概要ID</param>
        ''' <returns>検索した結果。マッチが存在する場合はTrue</returns>
        Public Function SelectByKey(ByVal 工程概要ID As String) As Boolean
            'キーの設定
            Dim keys As New List(Of KeyParamType)
            ' The key is a String compared by equality. It is handed to the base as a key value
            ' and is not concatenated into SQL in this class.
            keys.Add(New KeyParamType(工程概要マスターTableFieldsType.工程概要ID, KeyParamType.ConditionPatterns._EQUAL, 工程概要ID))

            'Selectコマンドの実行
            Return [Select](keys)
        End Function

        ''' <summary>
        ''' 取得しているデータを一括更新する関数
        ''' </summary>
        Public Function UpdateByKey(ByVal 工程概要ID As String, ByVal updateDatas As List(Of FieldValueType)) As Integer
            'Keyを作成
            Dim keys As New List(Of KeyParamType)
            ' Same equality key as SelectByKey, so both methods address the same rows. The base's
            ' Integer result is passed back as is.
            keys.Add(New KeyParamType(工程概要マスターTableFieldsType.工程概要ID, KeyParamType.ConditionPatterns._EQUAL, 工程概要ID))

            'update文実行
            Return Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' Delete文を実行する関数
        ''' </summary>
        Public Function DeleteByKey(ByVal 工程概要ID As String) As Integer
            Dim keys As New List(Of KeyParamType)
            ' Delete uses the identical key construction, keeping select, update and delete
            ' consistent on 工程概要ID.
            keys.Add(New KeyParamType(工程概要マスターTableFieldsType.工程概要ID, KeyParamType.ConditionPatterns._EQUAL, 工程概要ID))

            Return Delete(keys)
        End Function
    End Class

    ''' <summary>
    ''' 工程概要マスターテーブルデータセットコントローラー
    ''' </summary>
    Friend Class 工程概要マスターDataSetControler
        Inherits DataSetControler(Of 工程概要マスターTableDataSetType)

        ''' <summary>
        ''' No members of its own; it only binds DataSetControler to 工程概要マスターTableDataSetType for
        ''' the accessor above.
        ''' </summary>
        Protected Friend Sub New()
        End Sub

    End Class
End Namespace
