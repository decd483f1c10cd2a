Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 手配先マスターテーブルのアクセサ
    ''' </summary>
    Public Class 手配先マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 手配先マスターTableDataSetType)
        ''' <summary>
        ''' Target table for the base accessor. Unlike some sibling accessors, this class exposes no
        ''' public copy of the name.
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "手配先マスター"
        ''' <summary>
        ''' Created once and shared by every instance of this accessor type.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 手配先マスターTableDataSetType) = New 手配先マスターDataSetControler()

        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' Passes the connection, controller and table name to the base, which runs all
            ' queries.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub
        ''' <summary>
        ''' Selectの結果を取得する関数。
        ''' </summary>
        Public Overloads Function getData() As List(Of 手配先マスターTableDataSetType)
            ' Returns the result of the most recent select held by the base.
            Return _getData()
        End Function

        ''' <summary>
        ''' SelectAllで取得したデータセットより指定されたインデックスのデータを返します
        ''' </summary>
        ''' <param name="index">取得したいデータのインデックス</param>
        Public Overloads Function getData(ByVal index As Integer) As 手配先マスターTableDataSetType
            ' Index into that stored result. Positions shift if a different select or order ran
            ' last.
            Return _getData(index)
        End Function

        ''' <summary>
        ''' 指定するOrder句を返します
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)
            Dim orders As New List(Of OrderParamType)

            ' A full select orders by 手配先名 ascending, so the list reads by name; rows with equal
            ' names keep whatever order the database returns.
            orders.Add(New OrderParamType(手配先マスターTableFieldsType.手配先名, OrderParamType.OrderPatterns._ASC))

            Return orders
        End Function
        ''' <summary>
        ''' キーを引数として、Selectメソッドを実行する関数
        ''' </summary>
        Public Function SelectByKey(ByVal 手配先ID As String) As Boolean
            'キーの設定
            Dim keys As New List(Of KeyParamType)
            ' Builds one equality key on the String 手配先ID. The base turns the key list into the
            ' query and reports through the Boolean whether rows matched.
            keys.Add(New KeyParamType(手配先マスターTableFieldsType.手配先ID, KeyParamType.ConditionPatterns._EQUAL, 手配先ID))

            'Selectコマンドの実行
            Return [Select](keys)
        End Function

        ''' <summary>
        ''' キーを引数として、選択されたレコードの情報を書き換える
        ''' </summary>
        Public Function UpdateByKey(ByVal 手配先ID As String, ByVal updateDatas As List(Of FieldValueType)) As Integer
            'Keyを作成
            Dim keys As New List(Of KeyParamType)
            ' Update shares SelectByKey's key, so only rows with this 手配先ID receive updateDatas.
            ' The Integer comes straight from the base.
            keys.Add(New KeyParamType(手配先マスターTableFieldsType.手配先ID, KeyParamType.ConditionPatterns._EQUAL, 手配先ID))

            'update文実行
            Return Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' キーを引数として、選択されたレコードを削除する
        ''' </summary>
        Public Function DeleteByKey(ByVal 手配先ID As String) As Integer
            Dim keys As New List(Of KeyParamType)
            ' Delete with the same single key, so it removes what SelectByKey would have found.
            keys.Add(New KeyParamType(手配先マスターTableFieldsType.手配先ID, KeyParamType.ConditionPatterns._EQUAL, 手配先ID))

            Return Delete(keys)
        End Function
    End Class

    ''' <summary>
    ''' 手配先マスターテーブルデータセットコントローラー
    ''' </summary>
    Friend Class 手配先マスターDataSetControler
        Inherits DataSetControler(Of 手配先マスターTableDataSetType)

        ''' <summary>
        ''' Empty constructor. The controller adds nothing beyond DataSetControler bound to this row
        ''' type.
        ''' </summary>
        Protected Friend Sub New()
        End Sub

    End Class
End Namespace
