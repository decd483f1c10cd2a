' Gives access to the チャージマスター table on PostgreSQL by supplying this table's name, a data-set
' controller and its key conditions to the generic PostgreSQLDbTableAccessor base. The constructor
' hands the caller's PostgreSQLDbAccessor, the table name and one shared controller to the base.
' The select, update and delete methods each build a one-entry KeyParamType list on チャージID and
' forward it to the matching base method. getData reads data back through the base _getData.
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL
Imports CommonClassLib.Accessor.Db.Tables

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' use this class to use table database access for チャージマスターTable class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class チャージマスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of チャージマスターTableDataSetType)


        ''' <summary>
        ''' class const
        ''' </summary>
        ''' <remarks></remarks>
        Private Const TARGET_TABLE_NAME As String = "チャージマスター"

        ''' <summary>
        ''' Shared, so the type creates one controller instance and every accessor of this class
        ''' passes that same instance to its base.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of チャージマスターTableDataSetType) _
            = New チャージマスターDataSetControler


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
        Public Overloads Function getData() As List(Of チャージマスターTableDataSetType)
            Return Me._getData()
        End Function

        ''' <summary>
        ''' get recordset datas.
        ''' </summary>
        ''' <returns>this class datatype datas</returns>
        ''' <remarks></remarks>
        Public Overloads Function getData(ByVal index As Integer) As チャージマスターTableDataSetType
            Return Me._getData(index)
        End Function

        ''' <summary>
        ''' set default order.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)

            Dim orderParam As New List(Of OrderParamType)

            ' Rows from a select-all come back in ascending チャージID order.
            orderParam.Add(New OrderParamType(チャージマスターTableFieldsType.チャージID, OrderParamType.OrderPatterns._ASC))

            Return orderParam
        End Function


        Public Function SelectByKey(ByVal チャージID As Int32) As Boolean

            Dim keys As New List(Of KeyParamType)

            ' A single EQUAL condition on チャージID is passed, and the Boolean that the base Select
            ' returns is handed straight back.
            keys.Add(New KeyParamType(チャージマスターTableFieldsType.チャージID, KeyParamType.ConditionPatterns._EQUAL, チャージID))

            Return MyBase.Select(keys)
        End Function
        Public Function UpdateByKey(ByVal チャージID As Int32, updateDatas As List(Of FieldValueType)) As Integer

            Dim keys As New List(Of KeyParamType)

            ' Uses the same single key as SelectByKey, so updateDatas goes to the rows that the
            ' select would address.
            keys.Add(New KeyParamType(チャージマスターTableFieldsType.チャージID, KeyParamType.ConditionPatterns._EQUAL, チャージID))

            Return MyBase.Update(keys, updateDatas)
        End Function

        Public Function DeleteByKey(ByVal チャージID As Int32) As Int32

            Dim keys As New List(Of KeyParamType)

            ' Delete also keys on チャージID alone, so select, update and delete all address the same
            ' rows.
            keys.Add(New KeyParamType(チャージマスターTableFieldsType.チャージID, KeyParamType.ConditionPatterns._EQUAL, チャージID))

            Return MyBase.Delete(keys)
        End Function


    End Class


    ''' <summary>
    ''' Adds no members to DataSetControler. Its one instance in this file is the shared field that
    ''' the accessor passes to its base.
    ''' </summary>
    Friend Class チャージマスターDataSetControler
        Inherits DataSetControler(Of チャージマスターTableDataSetType)

        Protected Friend Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace
