' Gives typed access to the 権限マスター table, keyed by the String column 権限コード, through the generic
' PostgreSQL table accessor. Each Select, Update and Delete method wraps the code in a single
' _EQUAL KeyParamType and passes it to the base. SelectByKey returns only a Boolean, so matching
' rows are read afterwards through getData. Every instance gives the base the same Shared
' DataSetControler.
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 操作対象テーブル：権限マスター
    ''' </summary>
    Public Class 権限マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 権限マスターTableDataSetType)

        ''' <summary>
        ''' 操作対象テーブル名
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "権限マスター"

        ''' <summary>
        ''' データセット操作
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 権限マスターTableDataSetType) = _
            New 権限マスターDataSetControler()

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="accessor">DBアクセス操作権を保持するアクセサ</param>
        Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' Passes the caller's accessor, the shared controler and the fixed table name to the
            ' base. No other setup happens here.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' 取得認可のあったデータの取得
        ''' </summary>
        ''' <returns>取得レコードの配列</returns>
        Public Function getData() As List(Of 権限マスターTableDataSetType)
            Return MyBase._getData()
        End Function

        ''' <summary>
        ''' Returns one record by position from the data the base holds, instead of the whole list.
        ''' </summary>
        Public Function getData(ByVal index As Integer) As 権限マスターTableDataSetType
            Return MyBase._getData(index)
        End Function

        ''' <summary>
        ''' Supplies the default sort to the base: 権限コード ascending. A fresh list is built on each
        ''' call.
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As System.Collections.Generic.List(Of OrderParamType)
            Dim orders As List(Of OrderParamType) = New List(Of OrderParamType)

            Dim order1 As OrderParamType = New OrderParamType( _
                権限マスターTableFieldsType.権限コード, _
                OrderParamType.OrderPatterns._ASC)
            orders.Add(order1)

            Return orders
        End Function

        ''' <summary>
        ''' キー指定検索
        ''' </summary>
        ''' <param name="権限コード">検索キー:権限コード</param>
        Public Function SelectByKey(ByVal 権限コード As String) As Boolean
            ' No order list is passed, so the base Select overload that takes keys only is used.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                権限マスターTableFieldsType.権限コード, _
                KeyParamType.ConditionPatterns._EQUAL, 権限コード)
            keys.Add(key1)

            Return MyBase.Select(keys)
        End Function

        ''' <summary>
        ''' キー指定更新
        ''' </summary>
        ''' <param name="権限コード">大キー:権限コード</param>
        ''' <param name="updateDatas">更新データ配列 ※キーに使用しているカラムへの更新は意味を持たない</param>
        ''' <returns>更新レコード件数</returns>
        Public Function UpdateByKey(ByVal 権限コード As String, ByVal updateDatas As List(Of FieldValueType)) As Integer
            ' With 権限コード as the only key, the columns in updateDatas change only on rows with that
            ' code. The Integer returned is the count from the base Update.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                権限マスターTableFieldsType.権限コード, _
                KeyParamType.ConditionPatterns._EQUAL, 権限コード)
            keys.Add(key1)

            Return MyBase.Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' キー指定削除
        ''' </summary>
        ''' <param name="権限コード">大キー:権限コード</param>
        ''' <returns>削除レコード件数</returns>
        Public Function DeleteByKey(ByVal 権限コード As String) As Integer
            ' Deletes rows whose 権限コード equals the argument and returns the count from the base
            ' Delete.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                権限マスターTableFieldsType.権限コード, _
                KeyParamType.ConditionPatterns._EQUAL, 権限コード)
            keys.Add(key1)

            Return MyBase.Delete(keys)
        End Function

    End Class

    ''' <summary>
    ''' 操作対象：権限マスター
    ''' </summary>
    Friend Class 権限マスターDataSetControler
        Inherits DataSetControler(Of 権限マスターTableDataSetType)

        ''' <summary>
        ''' Only this assembly or derived types can construct it. The accessor's Shared field holds
        ''' the instance.
        ''' </summary>
        Protected Friend Sub New()
            MyBase.New()
        End Sub

    End Class

End Namespace
