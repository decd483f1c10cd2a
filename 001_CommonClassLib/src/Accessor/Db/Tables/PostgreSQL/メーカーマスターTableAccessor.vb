' Gives access to the メーカーマスター table, whose rows are addressed by 顧客ID together with メーカーID. Each
' public method builds KeyParamType conditions and, for most selects, an OrderParamType list, then
' forwards them to the base PostgreSQLDbTableAccessor. getData reads data back through the base
' _getData. Overloads that take only 顧客ID pass a single condition, so they are not narrowed to one
' メーカーID. The name and department searches always pass an explicit sort, on メーカー名 or メーカー部署.
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL
Imports CommonClassLib.Accessor.Db.Tables
Imports System.Data.SqlClient

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' use this class to use table database access for メーカーマスターTable class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class メーカーマスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of メーカーマスターTableDataSetType)


        ''' <summary>
        ''' class const
        ''' </summary>
        ''' <remarks></remarks>
        Private Const TARGET_TABLE_NAME As String = "メーカーマスター"
        ''' <summary>
        ''' Public copy of the table name, so other code can refer to it without creating an
        ''' accessor.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME

        ''' <summary>
        ''' Shared, so the type creates one controller instance and every accessor of this class
        ''' passes that same instance to its base.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of メーカーマスターTableDataSetType) _
            = New メーカーマスターDataSetControler


#Region "Constructor"

        Sub New(ByVal accessor As PostgreSQLDbAccessor)
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub


#End Region



        ''' <summary>
        ''' get recordset datas.
        ''' </summary>
        ''' <returns>this class datatype datas</returns>
        ''' <remarks></remarks>
        Public Overloads Function getData() As List(Of メーカーマスターTableDataSetType)
            Return Me._getData()
        End Function

        ''' <summary>
        ''' get recordset datas.
        ''' </summary>
        ''' <returns>this class datatype datas</returns>
        ''' <remarks></remarks>
        Public Overloads Function getData(ByVal index As Integer) As メーカーマスターTableDataSetType
            Return Me._getData(index)
        End Function

        ''' <summary>
        ''' set default order.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)

            Dim orderParam As New List(Of OrderParamType)

            ' A select-all is sorted by メーカー名 ascending rather than by either key field.
            orderParam.Add(New OrderParamType(メーカーマスターTableFieldsType.メーカー名, OrderParamType.OrderPatterns._ASC))

            Return orderParam
        End Function


        Public Function SelectByKey(ByVal 顧客ID As Int32, ByVal メーカーID As String) As Boolean

            Dim keys As New List(Of KeyParamType)

            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.顧客ID, KeyParamType.ConditionPatterns._EQUAL, 顧客ID))
            ' Both conditions go to the base Select together. With 顧客ID 5 and メーカーID "A01", the
            ' list holds two EQUAL entries, one for each field.
            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.メーカーID, KeyParamType.ConditionPatterns._EQUAL, メーカーID))

            Return MyBase.Select(keys)
        End Function
        Public Function SelectByKey(ByVal 顧客ID As Int32) As Boolean

            Dim keys As New List(Of KeyParamType)

            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.顧客ID, KeyParamType.ConditionPatterns._EQUAL, 顧客ID))


            'メーカー名がセットされていたら、 メーカーIDより優先してメーカー名でソートする。
            Dim orders As New List(Of OrderParamType)
            ' The ascending メーカー名 order is passed explicitly with the customer-only key, so this
            ' overload sets its own sort instead of leaving it to the base.
            orders.Add(New OrderParamType(メーカーマスターTableFieldsType.メーカー名, OrderParamType.OrderPatterns._ASC))
            Return MyBase.Select(keys, orders)
        End Function

        Public Function SelectByKeyName(ByVal 顧客ID As Int32, ByVal メーカー名 As String) As Boolean

            Dim keys As New List(Of KeyParamType)

            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.顧客ID, KeyParamType.ConditionPatterns._EQUAL, 顧客ID))
            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.メーカー名, KeyParamType.ConditionPatterns._EQUAL, メーカー名))
            ' A third entry uses the _ISNOTNULL pattern on メーカー部署, with an empty string filling
            ' its value argument. The other two entries are EQUAL matches on 顧客ID and メーカー名.
            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.メーカー部署, KeyParamType.ConditionPatterns._ISNOTNULL, ""))

            'メーカー名がセットされていたら、 メーカーIDより優先してメーカー名でソートする。
            Dim orders As New List(Of OrderParamType)
            orders.Add(New OrderParamType(メーカーマスターTableFieldsType.メーカー名, OrderParamType.OrderPatterns._ASC))
            Return MyBase.Select(keys, orders)
        End Function
        Public Function SelectByBushoName() As Boolean

            Dim keys As New List(Of KeyParamType)

            ' No 顧客ID condition is built, so this search spans every customer. Its one condition
            ' is the _ISNOTNULL pattern on メーカー部署.
            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.メーカー部署, KeyParamType.ConditionPatterns._ISNOTNULL, ""))


            Dim orders As New List(Of OrderParamType)
            ' Results are sorted by the department field itself, ascending.
            orders.Add(New OrderParamType(メーカーマスターTableFieldsType.メーカー部署, OrderParamType.OrderPatterns._ASC))
            Return MyBase.Select(keys, orders)
        End Function
        Public Function UpdateByKey(ByVal 顧客ID As Int32, ByVal メーカーID As String, updateDatas As List(Of FieldValueType)) As Integer

            Dim keys As New List(Of KeyParamType)

            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.顧客ID, KeyParamType.ConditionPatterns._EQUAL, 顧客ID))
            ' Uses the same two-field pair as the two-key SelectByKey, so the update addresses the
            ' row that select would return.
            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.メーカーID, KeyParamType.ConditionPatterns._EQUAL, メーカーID))


            Return MyBase.Update(keys, updateDatas)
        End Function
        Public Function UpdateByKey(ByVal 顧客ID As Int32, updateDatas As List(Of FieldValueType)) As Integer

            Dim keys As New List(Of KeyParamType)

            ' The key list names only 顧客ID, so updateDatas is not narrowed to one メーカーID.
            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.顧客ID, KeyParamType.ConditionPatterns._EQUAL, 顧客ID))


            Return MyBase.Update(keys, updateDatas)
        End Function

        Public Function DeleteByKey(ByVal 顧客ID As Int32, ByVal メーカーID As String) As Int32

            Dim keys As New List(Of KeyParamType)

            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.顧客ID, KeyParamType.ConditionPatterns._EQUAL, 顧客ID))
            ' Uses the same pair as the two-key select and update, so all three address the same
            ' row.
            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.メーカーID, KeyParamType.ConditionPatterns._EQUAL, メーカーID))


            Return MyBase.Delete(keys)
        End Function

        Public Function DeleteByKey(ByVal 顧客ID As Int32) As Int32

            Dim keys As New List(Of KeyParamType)

            ' Passes only the 顧客ID condition to Delete, so, like the one-key update, it is not
            ' narrowed to a single メーカーID.
            keys.Add(New KeyParamType(メーカーマスターTableFieldsType.顧客ID, KeyParamType.ConditionPatterns._EQUAL, 顧客ID))


            Return MyBase.Delete(keys)
        End Function
    End Class


    ''' <summary>
    ''' Adds no members to DataSetControler. Its one instance here is the shared field that the
    ''' accessor passes to its base.
    ''' </summary>
    Friend Class メーカーマスターDataSetControler
        Inherits DataSetControler(Of メーカーマスターTableDataSetType)

        Protected Friend Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace
