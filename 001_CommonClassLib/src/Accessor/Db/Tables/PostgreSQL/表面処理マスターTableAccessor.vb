' Gives typed access to the 表面処理マスター table, keyed by the String 表面処理ID, through the generic
' PostgreSQL table accessor. Select, Update and Delete each wrap the ID in one _EQUAL KeyParamType
' for the base. The default order set here sorts by the name column. SelectByKey returns only a
' Boolean, so rows are read afterwards from getData. Every instance shares one Shared
' DataSetControler, and the table name is also exposed as a public constant.
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 操作対象テーブル：表面処理マスター
    ''' </summary>
    Public Class 表面処理マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 表面処理マスターTableDataSetType)

        ''' <summary>
        ''' 操作対象テーブル名
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "表面処理マスター"
        ''' <summary>
        ''' Public copy of the private table name, so other code can refer to the name as a constant
        ''' without creating an instance.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME

        ''' <summary>
        ''' データセット操作
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 表面処理マスターTableDataSetType) = _
            New 表面処理マスターDataSetControler()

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
        Public Function getData() As List(Of 表面処理マスターTableDataSetType)
            Return MyBase._getData()
        End Function

        ''' <summary>
        ''' Returns one record by position from the data the base holds, instead of the whole list.
        ''' </summary>
        Public Function getData(ByVal index As Integer) As 表面処理マスターTableDataSetType
            Return MyBase._getData(index)
        End Function

        ''' <summary>
        ''' Supplies the default sort to the base: 表面処理名 ascending, not the ID column. A fresh list
        ''' is built on each call.
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As System.Collections.Generic.List(Of OrderParamType)
            Dim orders As List(Of OrderParamType) = New List(Of OrderParamType)

            Dim order1 As OrderParamType = New OrderParamType( _
                表面処理マスターTableFieldsType.表面処理名, _
                OrderParamType.OrderPatterns._ASC)
            orders.Add(order1)

            Return orders
        End Function

        ''' <summary>
        ''' キー指定検索
        ''' </summary>
        ''' <param name="表面処理ID">検索キー:表面処理ID</param>
        Public Function SelectByKey(ByVal 表面処理ID As String) As Boolean
            ' Uses a single _EQUAL condition on 表面処理ID with no order list, so the base overload
            ' that takes keys only is used.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                表面処理マスターTableFieldsType.表面処理ID, _
                KeyParamType.ConditionPatterns._EQUAL, 表面処理ID)
            keys.Add(key1)

            Return MyBase.Select(keys)
        End Function

        ''' <summary>
        ''' キー指定更新
        ''' </summary>
        ''' <param name="表面処理ID">大キー:表面処理ID</param>
        ''' <param name="updateDatas">更新データ配列 ※キーに使用しているカラムへの更新は意味を持たない</param>
        ''' <returns>更新レコード件数</returns>
        Public Function UpdateByKey(ByVal 表面処理ID As String, ByVal updateDatas As List(Of FieldValueType)) As Integer
            ' Limits the update to one 表面処理ID. The Integer returned is the count from the base
            ' Update.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                表面処理マスターTableFieldsType.表面処理ID, _
                KeyParamType.ConditionPatterns._EQUAL, 表面処理ID)
            keys.Add(key1)

            Return MyBase.Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' キー指定削除
        ''' </summary>
        ''' <param name="表面処理ID">大キー:表面処理ID</param>
        ''' <returns>削除レコード件数</returns>
        Public Function DeleteByKey(ByVal 表面処理ID As String) As Integer
            ' Deletes by 表面処理ID and returns the count from the base Delete.
            Dim keys As List(Of KeyParamType) = New List(Of KeyParamType)

            Dim key1 As KeyParamType = New KeyParamType( _
                表面処理マスターTableFieldsType.表面処理ID, _
                KeyParamType.ConditionPatterns._EQUAL, 表面処理ID)
            keys.Add(key1)

            Return MyBase.Delete(keys)
        End Function

    End Class

    ''' <summary>
    ''' 操作対象：表面処理マスター
    ''' </summary>
    Friend Class 表面処理マスターDataSetControler
        Inherits DataSetControler(Of 表面処理マスターTableDataSetType)

        ''' <summary>
        ''' Only this assembly or derived types can construct it. The accessor's Shared field owns
        ''' the instance.
        ''' </summary>
        Protected Friend Sub New()
            MyBase.New()
        End Sub

    End Class

End Namespace
