' Gives typed access to the 色マスター table through the generic PostgreSQL table accessor. SelectByKey
' matches the pair 色ID and 区分コード, SelectBySection matches 区分コード alone, and UpdateByKey and
' DeleteByKey match 色ID alone. Each method builds KeyParamType conditions, plus an OrderParamType
' list where order matters, and passes them to the base. The Select methods return only a Boolean,
' so rows are read afterwards through getData. Every instance shares one Shared DataSetControler.
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 操作対象テーブル：色マスター
    ''' </summary>
    Public Class 色マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 色マスターTableDataSetType)

        ''' <summary>
        ''' 操作対象テーブル名
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "色マスター"
        ''' <summary>
        ''' Public copy of the private table name, so other code can refer to the name as a constant
        ''' without creating an instance.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME

        ''' <summary>
        ''' データセット操作
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 色マスターTableDataSetType) = _
            New 色マスターDataSetControler()

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="accessor">DBアクセス操作権を保持するアクセサ</param>
        Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' Passes the caller's accessor, the shared controler and the fixed table name to the
            ' base.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' 取得認可のあったデータの取得
        ''' </summary>
        ''' <returns>取得レコードの配列</returns>
        Public Function getData() As List(Of 色マスターTableDataSetType)
            Return MyBase._getData()
        End Function

        ''' <summary>
        ''' Returns one record by position from the data the base holds, instead of the whole list.
        ''' </summary>
        Public Function getData(ByVal index As Integer) As 色マスターTableDataSetType
            Return MyBase._getData(index)
        End Function

        ''' <summary>
        ''' Supplies the default sort to the base: 色名 ascending rather than the ID. A fresh list is
        ''' built on each call.
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As System.Collections.Generic.List(Of OrderParamType)
            Dim orders As List(Of OrderParamType) = New List(Of OrderParamType)

            Dim order1 As OrderParamType = New OrderParamType( _
                色マスターTableFieldsType.色名, _
                OrderParamType.OrderPatterns._ASC)
            orders.Add(order1)

            Return orders
        End Function

        ''' <summary>
        ''' キー指定検索
        ''' </summary>
        ''' <param name="色ID">検索キー:色ID</param>
        ''' <param name="区分コード">検索キー:区分コード</param>
        Public Function SelectByKey(ByVal 色ID As String, ByVal 区分コード As String) As Boolean
            ' Both 色ID and 区分コード get an _EQUAL condition. No order list is passed, so the base
            ' overload that takes keys only is used.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                色マスターTableFieldsType.色ID, _
                KeyParamType.ConditionPatterns._EQUAL, 色ID)
            keys.Add(key1)

            Dim key2 As KeyParamType = New KeyParamType( _
                色マスターTableFieldsType.区分コード, _
                KeyParamType.ConditionPatterns._EQUAL, 区分コード)
            keys.Add(key2)

            Return MyBase.Select(keys)
        End Function

        ''' <summary>
        ''' キー指定検索
        ''' </summary>
        ''' <param name="区分コード">検索キー:区分コード</param>
        Public Function SelectBySection(ByVal 区分コード As String) As Boolean
            ' Filters on 区分コード only, so every 色ID in that section is selected. The rows are
            ' ordered by 色名 ascending, matching the default sort.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                色マスターTableFieldsType.区分コード, _
                KeyParamType.ConditionPatterns._EQUAL, 区分コード)
            keys.Add(key1)

            Dim orders As List(Of OrderParamType) = New List(Of OrderParamType)

            Dim order1 As OrderParamType = New OrderParamType( _
                色マスターTableFieldsType.色名, _
                OrderParamType.OrderPatterns._ASC)
            orders.Add(order1)

            Return MyBase.Select(keys, orders)
        End Function

        ''' <summary>
        ''' キー指定更新
        ''' </summary>
        ''' <param name="色ID">大キー:色ID</param>
        ''' <param name="updateDatas">更新データ配列 ※キーに使用しているカラムへの更新は意味を持たない</param>
        ''' <returns>更新レコード件数</returns>
        Public Function UpdateByKey(ByVal 色ID As String, ByVal updateDatas As List(Of FieldValueType)) As Integer
            ' Keys on 色ID only, unlike the two-key SelectByKey. The update reaches that 色ID under
            ' every 区分コード, so the count returned can be more than one.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                色マスターTableFieldsType.色ID, _
                KeyParamType.ConditionPatterns._EQUAL, 色ID)
            keys.Add(key1)

            Return MyBase.Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' キー指定削除
        ''' </summary>
        ''' <param name="色ID">大キー:色ID</param>
        ''' <returns>削除レコード件数</returns>
        Public Function DeleteByKey(ByVal 色ID As String) As Integer
            ' Also keys on 色ID only, so rows with that 色ID are deleted across all 区分コード values.
            ' The count comes from the base Delete.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                色マスターTableFieldsType.色ID, _
                KeyParamType.ConditionPatterns._EQUAL, 色ID)
            keys.Add(key1)

            Return MyBase.Delete(keys)
        End Function

    End Class

    ''' <summary>
    ''' 操作対象：色マスター
    ''' </summary>
    Friend Class 色マスターDataSetControler
        Inherits DataSetControler(Of 色マスターTableDataSetType)

        ''' <summary>
        ''' Only this assembly or derived types can construct it. The accessor's Shared field owns
        ''' the instance.
        ''' </summary>
        Protected Friend Sub New()
            MyBase.New()
        End Sub

    End Class

End Namespace
