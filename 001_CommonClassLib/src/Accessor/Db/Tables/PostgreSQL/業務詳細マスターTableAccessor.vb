' Gives typed access to the 業務詳細マスター table, whose rows are keyed by the pair 業務詳細ID and 業務ID,
' through the generic PostgreSQL table accessor. Each public method builds a list of KeyParamType
' equality conditions and, for some lookups, a list of OrderParamType sort entries, then passes
' them to the base Select, Update or Delete. The Select methods return only a Boolean, so matching
' rows are read afterwards through getData, which delegates to the base _getData. Every instance
' gives the base the same Shared DataSetControler.
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 操作対象テーブル：業務詳細マスター
    ''' </summary>
    Public Class 業務詳細マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 業務詳細マスターTableDataSetType)

        ''' <summary>
        ''' 操作対象テーブル名
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "業務詳細マスター"

        ''' <summary>
        ''' データセット操作
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 業務詳細マスターTableDataSetType) = _
            New 業務詳細マスターDataSetControler()

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="accessor">DBアクセス操作権を保持するアクセサ</param>
        Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' Passes the caller's database accessor, the controler created when this type was
            ' first initialised, and the fixed table name to the base. Every instance therefore
            ' shares one controler object.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' 取得認可のあったデータの取得
        ''' </summary>
        ''' <returns>取得レコードの配列</returns>
        Public Function getData() As List(Of 業務詳細マスターTableDataSetType)
            Return MyBase._getData()
        End Function

        ''' <summary>
        ''' Index overload: returns one record by position from the data the base holds, instead of
        ''' the whole list.
        ''' </summary>
        Public Function getData(ByVal index As Integer) As 業務詳細マスターTableDataSetType
            Return MyBase._getData(index)
        End Function

        ''' <summary>
        ''' Overrides the base hook that supplies the default sort: 業務詳細ID ascending, then 業務ID
        ''' ascending. A new list is built on each call, so changing it does not affect later calls.
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As System.Collections.Generic.List(Of OrderParamType)
            Dim orders As List(Of OrderParamType) = New List(Of OrderParamType)

            Dim order1 As OrderParamType = New OrderParamType( _
                業務詳細マスターTableFieldsType.業務詳細ID, _
                OrderParamType.OrderPatterns._ASC)
            orders.Add(order1)

            Dim order2 As OrderParamType = New OrderParamType( _
                業務詳細マスターTableFieldsType.業務ID, _
                OrderParamType.OrderPatterns._ASC)
            orders.Add(order2)

            Return orders
        End Function

        ''' <summary>
        ''' キー指定検索
        ''' </summary>
        ''' <param name="業務詳細ID">検索キー:業務詳細ID</param>
        ''' <param name="業務ID">検索キー:業務ID</param>
        Public Function SelectByKey(ByVal 業務詳細ID As Integer, ByVal 業務ID As Integer) As Boolean
            ' Both key columns get an _EQUAL condition. No order list is passed, so the base
            ' overload that takes keys only is used.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                業務詳細マスターTableFieldsType.業務詳細ID, _
                KeyParamType.ConditionPatterns._EQUAL, 業務詳細ID)
            keys.Add(key1)

            Dim key2 As KeyParamType = New KeyParamType( _
                業務詳細マスターTableFieldsType.業務ID, _
                KeyParamType.ConditionPatterns._EQUAL, 業務ID)
            keys.Add(key2)

            Return MyBase.Select(keys)
        End Function

        ''' <summary>
        ''' Matches on 業務詳細ID alone, so several rows can be selected, one per 業務ID. The explicit
        ''' order list sorts them by 業務ID ascending. For example, if 業務詳細ID 5 exists under 業務ID 3
        ''' and 1, two rows are selected and ordered 1, then 3.
        ''' </summary>
        Public Function SelectByKey(ByVal 業務詳細ID As Integer) As Boolean
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                業務詳細マスターTableFieldsType.業務詳細ID, _
                KeyParamType.ConditionPatterns._EQUAL, 業務詳細ID)
            keys.Add(key1)

            Dim orders As List(Of OrderParamType) = New List(Of OrderParamType)

            Dim order2 As OrderParamType = New OrderParamType( _
                業務詳細マスターTableFieldsType.業務ID, _
                OrderParamType.OrderPatterns._ASC)
            orders.Add(order2)

            Return MyBase.Select(keys, orders)
        End Function

        ''' <summary>
        ''' Filters on 業務ID only and passes no order list, unlike the one-argument SelectByKey. Any
        ''' ordering therefore comes from the base Select overload.
        ''' </summary>
        Public Function SelectByWorkId(ByVal 業務ID As Integer) As Boolean
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                業務詳細マスターTableFieldsType.業務ID, _
                KeyParamType.ConditionPatterns._EQUAL, 業務ID)
            keys.Add(key1)

            Return MyBase.Select(keys)
        End Function

        ''' <summary>
        ''' キー指定更新
        ''' </summary>
        ''' <param name="業務詳細ID">大キー:業務詳細ID</param>
        ''' <param name="業務ID">大キー:業務ID</param>
        ''' <param name="updateDatas">更新データ配列 ※キーに使用しているカラムへの更新は意味を持たない</param>
        ''' <returns>更新レコード件数</returns>
        Public Function UpdateByKey(ByVal 業務詳細ID As Integer, ByVal 業務ID As Integer, ByVal updateDatas As List(Of FieldValueType)) As Integer
            ' Limits the update to the single composite key. The count returned comes straight
            ' from the base Update.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                業務詳細マスターTableFieldsType.業務詳細ID, _
                KeyParamType.ConditionPatterns._EQUAL, 業務詳細ID)
            keys.Add(key1)

            Dim key2 As KeyParamType = New KeyParamType( _
                業務詳細マスターTableFieldsType.業務ID, _
                KeyParamType.ConditionPatterns._EQUAL, 業務ID)
            keys.Add(key2)

            Return MyBase.Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' Keys on 業務詳細ID alone, so the update reaches every row with that ID, whatever its 業務ID.
        ''' The count returned can therefore be more than one.
        ''' </summary>
        Public Function UpdateByKey(ByVal 業務詳細ID As Integer, ByVal updateDatas As List(Of FieldValueType)) As Integer
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                業務詳細マスターTableFieldsType.業務詳細ID, _
                KeyParamType.ConditionPatterns._EQUAL, 業務詳細ID)
            keys.Add(key1)

            Return MyBase.Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' キー指定削除
        ''' </summary>
        ''' <param name="業務詳細ID">大キー:業務詳細ID</param>
        ''' <param name="業務ID">大キー:業務ID</param>
        ''' <returns>削除レコード件数</returns>
        Public Function DeleteByKey(ByVal 業務詳細ID As Integer, ByVal 業務ID As Integer) As Integer
            ' Deletes by both key columns and returns the count from the base Delete.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                業務詳細マスターTableFieldsType.業務詳細ID, _
                KeyParamType.ConditionPatterns._EQUAL, 業務詳細ID)
            keys.Add(key1)

            Dim key2 As KeyParamType = New KeyParamType( _
                業務詳細マスターTableFieldsType.業務ID, _
                KeyParamType.ConditionPatterns._EQUAL, 業務ID)
            keys.Add(key2)

            Return MyBase.Delete(keys)
        End Function

        ''' <summary>
        ''' The single Integer here is matched against 業務ID, not against 業務詳細ID as in the
        ''' one-argument SelectByKey and UpdateByKey. This call therefore removes every detail row
        ''' under that 業務ID.
        ''' </summary>
        Public Function DeleteByKey(ByVal 業務ID As Integer) As Integer
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                業務詳細マスターTableFieldsType.業務ID, _
                KeyParamType.ConditionPatterns._EQUAL, 業務ID)
            keys.Add(key1)

            Return MyBase.Delete(keys)
        End Function

    End Class

    ''' <summary>
    ''' 操作対象：業務詳細マスター
    ''' </summary>
    Friend Class 業務詳細マスターDataSetControler
        Inherits DataSetControler(Of 業務詳細マスターTableDataSetType)

        ''' <summary>
        ''' Protected Friend means only this assembly or derived types can construct it. The
        ''' accessor's Shared field creates the one instance it uses.
        ''' </summary>
        Protected Friend Sub New()
            MyBase.New()
        End Sub

    End Class

End Namespace
