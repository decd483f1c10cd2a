Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 材質硬度マスターテーブルのアクセサ
    ''' </summary>
    Public Class 材質硬度マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 材質硬度マスターTableDataSetType)
        ''' <summary>
        ''' Table name used by the base accessor for every statement.
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "材質硬度マスター"
        ''' <summary>
        ''' Public alias of the table name.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME
        ''' <summary>
        ''' A single controller instance shared by all accessors of this type, built once when the
        ''' type is first used.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 材質硬度マスターTableDataSetType) = New 材質硬度マスターDataSetControler()

        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' The base receives the connection, the controller and the table name; the methods
            ' here only assemble keys and ordering.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub
        ''' <summary>
        ''' Selectの結果を取得する関数。
        ''' </summary>
        Public Overloads Function getData() As List(Of 材質硬度マスターTableDataSetType)
            ' Returns the list the base kept from the last select.
            Return _getData()
        End Function

        ''' <summary>
        ''' SelectAllで取得したデータセットより指定されたインデックスのデータを返します
        ''' </summary>
        ''' <param name="index">取得したいデータのインデックス</param>
        Public Overloads Function getData(ByVal index As Integer) As 材質硬度マスターTableDataSetType
            ' Reads one element of that list by position.
            Return _getData(index)
        End Function

        ''' <summary>
        ''' 指定するOrder句を返します
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of Types.Db.OrderParamType)
            ' Types.Db.OrderParamType is the same type as the imported OrderParamType; only the
            ' spelling differs.
            Dim orders As New List(Of Types.Db.OrderParamType)

            ' A full select sorts by 材質硬度名, so positions follow name order rather than ID order,
            ' with no tiebreak for equal names.
            orders.Add(New OrderParamType(材質硬度マスターTableFieldsType.材質硬度名, OrderParamType.OrderPatterns._ASC))

            Return orders
        End Function

        '--------------------------------------------------------------
        'キーを引数として、Selectメソッドを実行する関数。
        'Public関数として用意しておく事となります。
        '--------------------------------------------------------------
        ''' <summary>
        ''' 材質硬度マスターテーブルから、材質硬度マスターを検索するメソッド
        ''' </summary>
        ''' <param name="材質硬度ID">検索対象の材質硬度ID</param>
        ''' <returns>検索した結果。マッチが存在する場合はTrue</returns>
        Public Function SelectByKey(ByVal 材質硬度ID As String) As Boolean
            'キーの設定
            Dim keys As New List(Of KeyParamType)
            ' Equality on the String 材質硬度ID. The Boolean from the base reports whether any row
            ' matched.
            keys.Add(New KeyParamType(材質硬度マスターTableFieldsType.材質硬度ID, KeyParamType.ConditionPatterns._EQUAL, 材質硬度ID))

            'Selectコマンドの実行
            Return [Select](keys)
        End Function

        ''' <summary>
        ''' Updates the rows that SelectByKey would select with the values in updateDatas, returning
        ''' the base's Integer result unchanged.
        ''' </summary>
        Public Function UpdateByKey(ByVal 材質硬度ID As String, ByVal updateDatas As List(Of FieldValueType)) As Integer
            'Keyを作成
            Dim keys As New List(Of KeyParamType)
            ' The key is built exactly as in SelectByKey, so select, update and delete agree on
            ' which rows they address.
            keys.Add(New KeyParamType(材質硬度マスターTableFieldsType.材質硬度ID, KeyParamType.ConditionPatterns._EQUAL, 材質硬度ID))

            'update文実行
            Return Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' Deletes by the same key; the Integer comes from the base Delete.
        ''' </summary>
        Public Function DeleteByKey(ByVal 材質硬度ID As String) As Integer
            Dim keys As New List(Of KeyParamType)
            ' A single equality condition, so only rows with this exact 材質硬度ID are affected.
            keys.Add(New KeyParamType(材質硬度マスターTableFieldsType.材質硬度ID, KeyParamType.ConditionPatterns._EQUAL, 材質硬度ID))

            Return Delete(keys)
        End Function
    End Class

    ''' <summary>
    ''' 材質硬度マスターテーブルデータセットコントローラー
    ''' </summary>
    Friend Class 材質硬度マスターDataSetControler
        Inherits DataSetControler(Of 材質硬度マスターTableDataSetType)

        ''' <summary>
        ''' No members of its own; it exists to bind DataSetControler to 材質硬度マスターTableDataSetType.
        ''' </summary>
        Protected Friend Sub New()
        End Sub

    End Class

End Namespace
