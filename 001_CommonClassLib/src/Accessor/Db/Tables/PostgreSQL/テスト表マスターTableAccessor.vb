' Gives access to the テスト表マスター table on PostgreSQL by supplying this table's name, a data-set
' controller and its key conditions to the generic PostgreSQLDbTableAccessor base. The constructor
' hands the caller's PostgreSQLDbAccessor, the table name and one shared controller to the base.
' The select, update and delete methods each build a one-entry KeyParamType list on 表id and
' forward it to the matching base method. getData reads data back through the base _getData.
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL
Imports CommonClassLib.Accessor.Db.Tables
Imports System.Data.SqlClient

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' use this class to use table database access for テスト表マスターTable class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class テスト表マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of テスト表マスターTableDataSetType)


        ''' <summary>
        ''' class const
        ''' </summary>
        ''' <remarks></remarks>
        Private Const TARGET_TABLE_NAME As String = "テスト表マスター"

        ''' <summary>
        ''' Shared, so the type creates one controller instance and every accessor of this class
        ''' passes that same instance to its base.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of テスト表マスターTableDataSetType) _
            = New テスト表マスターDataSetControler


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
        Public Overloads Function getData() As List(Of テスト表マスターTableDataSetType)
            Return Me._getData()
        End Function

        ''' <summary>
        ''' get recordset datas.
        ''' </summary>
        ''' <returns>this class datatype datas</returns>
        ''' <remarks></remarks>
        Public Overloads Function getData(ByVal index As Integer) As テスト表マスターTableDataSetType
            Return Me._getData(index)
        End Function

        ''' <summary>
        ''' set default order.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)

            Dim orderParam As New List(Of OrderParamType)

            ' Rows from a select-all come back in ascending 表id order.
            orderParam.Add(New OrderParamType(テスト表マスターTableFieldsType.表id, OrderParamType.OrderPatterns._ASC))

            Return orderParam
        End Function


        Public Function SelectByKey(ByVal 表id As Int32) As Boolean

            Dim keys As New List(Of KeyParamType)

            ' A single EQUAL condition on 表id is passed, and the Boolean that the base Select
            ' returns is handed straight back.
            keys.Add(New KeyParamType(テスト表マスターTableFieldsType.表id, KeyParamType.ConditionPatterns._EQUAL, 表id))

            Return MyBase.Select(keys)
        End Function
        Public Function UpdateByKey(ByVal 表id As Int32, updateDatas As List(Of FieldValueType)) As Integer

            Dim keys As New List(Of KeyParamType)

            ' Uses the same single key as SelectByKey, so updateDatas goes to the rows that the
            ' select would address.
            keys.Add(New KeyParamType(テスト表マスターTableFieldsType.表id, KeyParamType.ConditionPatterns._EQUAL, 表id))

            Return MyBase.Update(keys, updateDatas)
        End Function

        Public Function DeleteByKey(ByVal 表id As String) As Int32

            Dim keys As New List(Of KeyParamType)

            ' Delete keys on 表id alone, the same field that SelectByKey and UpdateByKey use.
            keys.Add(New KeyParamType(テスト表マスターTableFieldsType.表id, KeyParamType.ConditionPatterns._EQUAL, 表id))

            Return MyBase.Delete(keys)
        End Function


    End Class


    ''' <summary>
    ''' Adds no members to DataSetControler. Its one instance in this file is the shared field that
    ''' the accessor passes to its base.
    ''' </summary>
    Friend Class テスト表マスターDataSetControler
        Inherits DataSetControler(Of テスト表マスターTableDataSetType)

        Protected Friend Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace
