' Gives typed access to the 社員マスター table, keyed by the Integer 社員ID. It adds lookups and deletes
' by the String 社員番号 and a filter on 退社日. Each method builds KeyParamType conditions, plus an
' OrderParamType list where order matters, then passes them to the base Select, Update or Delete.
' The Select methods return only a Boolean, so rows are read afterwards through getData, which
' delegates to the base _getData. Every instance gives the base the same Shared DataSetControler.
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 操作対象テーブル：社員マスター
    ''' </summary>
    Public Class 社員マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 社員マスターTableDataSetType)

        ''' <summary>
        ''' 操作対象テーブル名
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "社員マスター"

        ''' <summary>
        ''' データセット操作
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 社員マスターTableDataSetType) = _
            New 社員マスターDataSetControler()

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="accessor">DBアクセス操作権を保持するアクセサ</param>
        Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' Passes the caller's accessor, the shared controler and the table name to the base.
            ' All instances share the controler.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' 取得認可のあったデータの取得
        ''' </summary>
        ''' <returns>取得レコードの配列</returns>
        Public Function getData() As List(Of 社員マスターTableDataSetType)
            Return MyBase._getData()
        End Function

        ''' <summary>
        ''' Index overload that returns one record by position from the data the base holds.
        ''' </summary>
        Public Function getData(ByVal index As Integer) As 社員マスターTableDataSetType
            Return MyBase._getData(index)
        End Function

        ''' <summary>
        ''' Supplies the default sort to the base: 社員ID ascending. A new list is built on each call.
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As System.Collections.Generic.List(Of OrderParamType)
            Dim orders As List(Of OrderParamType) = New List(Of OrderParamType)

            Dim order1 As OrderParamType = New OrderParamType( _
                社員マスターTableFieldsType.社員ID, _
                OrderParamType.OrderPatterns._ASC)
            orders.Add(order1)

            Return orders
        End Function

        ''' <summary>
        ''' キー指定検索
        ''' </summary>
        ''' <param name="社員ID">検索キー:社員ID</param>
        Public Function SelectByKey(ByVal 社員ID As Integer) As Boolean
            ' Uses a single _EQUAL condition on 社員ID with no order list, so the base overload that
            ' takes keys only is used.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                社員マスターTableFieldsType.社員ID, _
                KeyParamType.ConditionPatterns._EQUAL, 社員ID)
            keys.Add(key1)

            Return MyBase.Select(keys)
        End Function

        ''' <summary>
        ''' 指定したものを除く取得
        ''' </summary>
        Public Function SelectAllWithout() As Boolean
            ' Uses an _ISNULL condition on 退社日. Its value argument is Nothing because _ISNULL
            ' compares against no value. Rows with 退社日 set are left out, and the rest are ordered
            ' by 社員ID ascending. Example: rows 1 (退社日 empty), 2 (退社日 set) and 3 (退社日 empty) give
            ' 1, then 3.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                社員マスターTableFieldsType.退社日, _
                KeyParamType.ConditionPatterns._ISNULL, Nothing)
            keys.Add(key1)

            Dim orders As List(Of OrderParamType) = New List(Of OrderParamType)

            Dim order1 As OrderParamType = New OrderParamType( _
                社員マスターTableFieldsType.社員ID, _
                OrderParamType.OrderPatterns._ASC)
            orders.Add(order1)

            Return MyBase.Select(keys, orders)
        End Function

        ''' <summary>
        ''' キー指定検索
        ''' </summary>
        ''' <param name="社員番号">検索キー:社員番号</param>
        Public Function SelectBy社員番号(ByVal 社員番号 As String) As Boolean
            ' Matches 社員番号 exactly and sorts by 社員ID ascending. The order list keeps a fixed
            ' sequence if several rows share the same 社員番号.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                社員マスターTableFieldsType.社員番号, _
                KeyParamType.ConditionPatterns._EQUAL, 社員番号)
            keys.Add(key1)


            Dim orders As List(Of OrderParamType) = New List(Of OrderParamType)

            Dim order1 As OrderParamType = New OrderParamType( _
                社員マスターTableFieldsType.社員ID, _
                OrderParamType.OrderPatterns._ASC)
            orders.Add(order1)

            Return MyBase.Select(keys, orders)
        End Function

        ''' <summary>
        ''' キー指定更新
        ''' </summary>
        ''' <param name="社員ID">大キー:社員ID</param>
        ''' <param name="updateDatas">更新データ配列 ※キーに使用しているカラムへの更新は意味を持たない</param>
        ''' <returns>更新レコード件数</returns>
        Public Function UpdateByKey(ByVal 社員ID As Integer, ByVal updateDatas As List(Of FieldValueType)) As Integer
            ' Updates by 社員ID. The count is whatever the base Update returns.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                社員マスターTableFieldsType.社員ID, _
                KeyParamType.ConditionPatterns._EQUAL, 社員ID)
            keys.Add(key1)

            Return MyBase.Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' キー指定削除
        ''' </summary>
        ''' <param name="社員ID">大キー:社員ID</param>
        ''' <returns>削除レコード件数</returns>
        Public Function DeleteByKey(ByVal 社員ID As Integer) As Integer
            ' Deletes by 社員ID and returns the count from the base Delete.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                社員マスターTableFieldsType.社員ID, _
                KeyParamType.ConditionPatterns._EQUAL, 社員ID)
            keys.Add(key1)

            Return MyBase.Delete(keys)
        End Function

        ''' <summary>
        ''' キー指定削除
        ''' </summary>
        ''' <param name="社員番号">大キー:社員番号</param>
        ''' <returns>削除レコード件数</returns>
        Public Function DeleteBy社員番号(ByVal 社員番号 As String) As Integer
            ' Deletes by 社員番号 instead of 社員ID. Every row with that exact 社員番号 is removed, so the
            ' count can be more than one if the value is not unique.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                社員マスターTableFieldsType.社員番号, _
                KeyParamType.ConditionPatterns._EQUAL, 社員番号)
            keys.Add(key1)

            Return MyBase.Delete(keys)
        End Function

    End Class

    ''' <summary>
    ''' 操作対象：社員マスター
    ''' </summary>
    Friend Class 社員マスターDataSetControler
        Inherits DataSetControler(Of 社員マスターTableDataSetType)

        ''' <summary>
        ''' Only this assembly or derived types can construct it. The Shared field in the accessor
        ''' creates the instance.
        ''' </summary>
        Protected Friend Sub New()
            MyBase.New()
        End Sub

    End Class

End Namespace
