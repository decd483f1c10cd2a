' Gives access to the 作業マスター table, where a row is addressed by the pair 工程ID and 作業ID. Each
' method builds KeyParamType conditions and, for some selects, an OrderParamType list. It then
' forwards them to the matching base method of PostgreSQLDbTableAccessor, and getData reads data
' back through the base _getData. Select, update and delete each come as a two-key form for one
' pair and a 工程ID-only form that is not narrowed by 作業ID.
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL
Imports CommonClassLib.Accessor.Db.Tables
Imports System.Data.SqlClient

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' use this class to use table database access for 作業マスターTable class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class 作業マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 作業マスターTableDataSetType)


        ''' <summary>
        ''' class const
        ''' </summary>
        ''' <remarks></remarks>
        Private Const TARGET_TABLE_NAME As String = "作業マスター"
        ''' <summary>
        ''' Public copy of the table name, so other code can refer to it without creating an
        ''' accessor.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME

        ''' <summary>
        ''' Shared, so the type creates one controller instance and every accessor of this class
        ''' passes that same instance to its base.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 作業マスターTableDataSetType) _
            = New 作業マスターDataSetControler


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
        Public Overloads Function getData() As List(Of 作業マスターTableDataSetType)
            Return Me._getData()
        End Function

        ''' <summary>
        ''' get recordset datas.
        ''' </summary>
        ''' <returns>this class datatype datas</returns>
        ''' <remarks></remarks>
        Public Overloads Function getData(ByVal index As Integer) As 作業マスターTableDataSetType
            Return Me._getData(index)
        End Function

        ''' <summary>
        ''' set default order.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)

            Dim orderParam As New List(Of OrderParamType)

            ' 工程ID is the first sort key.
            orderParam.Add(New OrderParamType(作業マスターTableFieldsType.工程ID, OrderParamType.OrderPatterns._ASC))
            ' 作業ID orders the rows that share a 工程ID, so rows (2,1), (1,5) and (1,2) come back as
            ' (1,2), (1,5), (2,1).
            orderParam.Add(New OrderParamType(作業マスターTableFieldsType.作業ID, OrderParamType.OrderPatterns._ASC))

            Return orderParam
        End Function


        Public Function SelectByKey(ByVal 工程ID As Int32, ByVal 作業ID As Int32) As Boolean

            Dim keys As New List(Of KeyParamType)

            keys.Add(New KeyParamType(作業マスターTableFieldsType.工程ID, KeyParamType.ConditionPatterns._EQUAL, 工程ID))
            ' Both key fields are sent, one EQUAL condition each, to select a single 工程ID and 作業ID
            ' pair.
            keys.Add(New KeyParamType(作業マスターTableFieldsType.作業ID, KeyParamType.ConditionPatterns._EQUAL, 作業ID))

            Return MyBase.Select(keys)
        End Function

        Public Function SelectByKey(ByVal 工程ID As Int32) As Boolean

            Dim keys As New List(Of KeyParamType)

            keys.Add(New KeyParamType(作業マスターTableFieldsType.工程ID, KeyParamType.ConditionPatterns._EQUAL, 工程ID))

            Dim orders As New List(Of OrderParamType)
            ' Within one 工程ID, rows are sorted by 作業ID ascending, which matches the second level
            ' of the default order.
            orders.Add(New OrderParamType(作業マスターTableFieldsType.作業ID, OrderParamType.OrderPatterns._ASC))

            Return MyBase.Select(keys, orders)
        End Function


        Public Function UpdateByKey(ByVal 工程ID As Int32, ByVal 作業ID As Int32, updateDatas As List(Of FieldValueType)) As Integer

            Dim keys As New List(Of KeyParamType)

            keys.Add(New KeyParamType(作業マスターTableFieldsType.工程ID, KeyParamType.ConditionPatterns._EQUAL, 工程ID))
            ' Uses the same pair as the two-key select, so updateDatas goes to that one 工程ID and
            ' 作業ID combination.
            keys.Add(New KeyParamType(作業マスターTableFieldsType.作業ID, KeyParamType.ConditionPatterns._EQUAL, 作業ID))

            Return MyBase.Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' 工程IDの更新.
        ''' </summary>
        ''' <param name="工程ID"></param>
        ''' <param name="updateDatas">更新するフィールドを含める。工程IDは含めてはいけない</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function UpdateByKey(ByVal 工程ID As Int32, updateDatas As List(Of FieldValueType)) As Integer

            Dim keys As New List(Of KeyParamType)

            ' Only the 工程ID condition is built, so the update is not narrowed by 作業ID.
            keys.Add(New KeyParamType(作業マスターTableFieldsType.工程ID, KeyParamType.ConditionPatterns._EQUAL, 工程ID))

            Return MyBase.Update(keys, updateDatas)
        End Function


        Public Function DeleteByKey(ByVal 工程ID As Int32, ByVal 作業ID As Int32) As Int32

            Dim keys As New List(Of KeyParamType)

            keys.Add(New KeyParamType(作業マスターTableFieldsType.工程ID, KeyParamType.ConditionPatterns._EQUAL, 工程ID))
            ' Uses the same two-field condition as the two-key select and update, so all three
            ' address the same row.
            keys.Add(New KeyParamType(作業マスターTableFieldsType.作業ID, KeyParamType.ConditionPatterns._EQUAL, 作業ID))

            Return MyBase.Delete(keys)
        End Function

        Public Function DeleteByKey(ByVal 工程ID As Int32) As Int32

            Dim keys As New List(Of KeyParamType)

            ' Passes only the 工程ID condition to Delete, so the delete is not narrowed by 作業ID.
            keys.Add(New KeyParamType(作業マスターTableFieldsType.工程ID, KeyParamType.ConditionPatterns._EQUAL, 工程ID))

            Return MyBase.Delete(keys)
        End Function


    End Class


    ''' <summary>
    ''' Adds no members to DataSetControler. Its one instance here is the shared field that the
    ''' accessor passes to its base.
    ''' </summary>
    Friend Class 作業マスターDataSetControler
        Inherits DataSetControler(Of 作業マスターTableDataSetType)

        Protected Friend Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace
