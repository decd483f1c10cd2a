' Gives typed access to the 納入方法マスター table, keyed by the String 納入方法ID, through the generic
' PostgreSQL table accessor. Select, Update and Delete each wrap the ID in one _EQUAL KeyParamType
' for the base. The default order set here sorts by the name column rather than by the key.
' SelectByKey returns only a Boolean, so rows are read afterwards from getData. Every instance
' shares one Shared DataSetControler.
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 操作対象テーブル：納入方法マスター
    ''' </summary>
    Public Class 納入方法マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 納入方法マスターTableDataSetType)

        ''' <summary>
        ''' 操作対象テーブル名
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "納入方法マスター"

        ''' <summary>
        ''' データセット操作
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 納入方法マスターTableDataSetType) = _
            New 納入方法マスターDataSetControler()

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="accessor">DBアクセス操作権を保持するアクセサ</param>
        Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' Passes the caller's accessor, the shared controler and the fixed table name to the
            ' base. All instances share the controler.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' 取得認可のあったデータの取得
        ''' </summary>
        ''' <returns>取得レコードの配列</returns>
        Public Function getData() As List(Of 納入方法マスターTableDataSetType)
            Return MyBase._getData()
        End Function

        ''' <summary>
        ''' Returns one record by position from the data the base holds, instead of the whole list.
        ''' </summary>
        Public Function getData(ByVal index As Integer) As 納入方法マスターTableDataSetType
            Return MyBase._getData(index)
        End Function

        ''' <summary>
        ''' Supplies the default sort to the base: 納入方法名 ascending, not the ID column. A full
        ''' listing therefore follows name order even when IDs run differently. A fresh list is
        ''' built on each call.
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As System.Collections.Generic.List(Of OrderParamType)
            Dim orders As List(Of OrderParamType) = New List(Of OrderParamType)

            Dim order1 As OrderParamType = New OrderParamType( _
                納入方法マスターTableFieldsType.納入方法名, _
                OrderParamType.OrderPatterns._ASC)
            orders.Add(order1)

            Return orders
        End Function

        ''' <summary>
        ''' キー指定検索
        ''' </summary>
        ''' <param name="納入方法ID">検索キー:納入方法ID</param>
        Public Function SelectByKey(ByVal 納入方法ID As String) As Boolean
            ' Uses a single _EQUAL condition on 納入方法ID with no order list, so the base overload
            ' that takes keys only is used.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                納入方法マスターTableFieldsType.納入方法ID, _
                KeyParamType.ConditionPatterns._EQUAL, 納入方法ID)
            keys.Add(key1)

            Return MyBase.Select(keys)
        End Function

        ''' <summary>
        ''' キー指定更新
        ''' </summary>
        ''' <param name="納入方法ID">大キー:納入方法ID</param>
        ''' <param name="updateDatas">更新データ配列 ※キーに使用しているカラムへの更新は意味を持たない</param>
        ''' <returns>更新レコード件数</returns>
        Public Function UpdateByKey(ByVal 納入方法ID As String, ByVal updateDatas As List(Of FieldValueType)) As Integer
            ' Limits the update to one 納入方法ID. The Integer returned is the count from the base
            ' Update.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                納入方法マスターTableFieldsType.納入方法ID, _
                KeyParamType.ConditionPatterns._EQUAL, 納入方法ID)
            keys.Add(key1)

            Return MyBase.Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' キー指定削除
        ''' </summary>
        ''' <param name="納入方法ID">大キー:納入方法ID</param>
        ''' <returns>削除レコード件数</returns>
        Public Function DeleteByKey(ByVal 納入方法ID As String) As Integer
            ' Deletes by 納入方法ID and returns the count from the base Delete.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                納入方法マスターTableFieldsType.納入方法ID, _
                KeyParamType.ConditionPatterns._EQUAL, 納入方法ID)
            keys.Add(key1)

            Return MyBase.Delete(keys)
        End Function

    End Class

    ''' <summary>
    ''' 操作対象：納入方法マスター
    ''' </summary>
    Friend Class 納入方法マスターDataSetControler
        Inherits DataSetControler(Of 納入方法マスターTableDataSetType)

        ''' <summary>
        ''' Only this assembly or derived types can construct it. The accessor's Shared field owns
        ''' the instance.
        ''' </summary>
        Protected Friend Sub New()
            MyBase.New()
        End Sub

    End Class

End Namespace
