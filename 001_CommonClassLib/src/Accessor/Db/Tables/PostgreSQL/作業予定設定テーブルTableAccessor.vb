' Gives access to the 作業予定設定テーブル table, whose rows are looked up by 社員ID and sorted or narrowed by
' SEQ. Most methods build KeyParamType conditions and pass them to the base Select, Update or
' Delete. SelectByIdAndDay2 and SelectByIdAndDay3 instead format a condition string and call the
' base Select overload that takes text. getData reads data back through the base _getData.
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL
Imports CommonClassLib.Accessor.Db.Tables

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' use this class to use table database access for 作業予定設定テーブルTable class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class 作業予定設定テーブルTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 作業予定設定テーブルTableDataSetType)


        ''' <summary>
        ''' class const
        ''' </summary>
        ''' <remarks></remarks>
        Private Const TARGET_TABLE_NAME As String = "作業予定設定テーブル"

        ''' <summary>
        ''' Shared, so the type creates one controller instance and every accessor of this class
        ''' passes that same instance to its base.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 作業予定設定テーブルTableDataSetType) _
            = New 作業予定設定テーブルDataSetControler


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
        Public Overloads Function getData() As List(Of 作業予定設定テーブルTableDataSetType)
            Return Me._getData()
        End Function

        ''' <summary>
        ''' get recordset datas.
        ''' </summary>
        ''' <returns>this class datatype datas</returns>
        ''' <remarks></remarks>
        Public Overloads Function getData(ByVal index As Integer) As 作業予定設定テーブルTableDataSetType
            Return Me._getData(index)
        End Function

        ''' <summary>
        ''' set default order.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)

            Dim orderParam As New List(Of OrderParamType)

            ' A select-all is sorted by SEQ ascending.
            orderParam.Add(New OrderParamType(作業予定設定テーブルTableFieldsType.SEQ, OrderParamType.OrderPatterns._ASC))

            Return orderParam
        End Function

        Public Function SelectByKey(ByVal 社員ID As Int32) As Boolean

            Dim keys As New List(Of KeyParamType)

            ' No order list is passed here, unlike SelectByIdAndDay, which keys on the same field
            ' but sorts by SEQ.
            keys.Add(New KeyParamType(作業予定設定テーブルTableFieldsType.社員ID, KeyParamType.ConditionPatterns._EQUAL, 社員ID))

            Return MyBase.Select(keys)
        End Function
        Public Function UpdateByKey(ByVal 社員ID As Int32, updateDatas As List(Of FieldValueType)) As Integer

            Dim keys As New List(Of KeyParamType)

            ' The key list names only 社員ID, so updateDatas is not narrowed to one SEQ.
            keys.Add(New KeyParamType(作業予定設定テーブルTableFieldsType.社員ID, KeyParamType.ConditionPatterns._EQUAL, 社員ID))

            Return MyBase.Update(keys, updateDatas)
        End Function

        Public Function DeleteByKey(ByVal 社員ID As Int32) As Int32

            Dim keys As New List(Of KeyParamType)

            ' Passes only the 社員ID condition, so, unlike DeleteByKey2, the delete is not narrowed
            ' by SEQ.
            keys.Add(New KeyParamType(作業予定設定テーブルTableFieldsType.社員ID, KeyParamType.ConditionPatterns._EQUAL, 社員ID))

            Return MyBase.Delete(keys)
        End Function

        Public Function DeleteByKey2(ByVal 社員ID As Int32, ByVal seq As Int32) As Int32

            Dim keys As New List(Of KeyParamType)

            keys.Add(New KeyParamType(作業予定設定テーブルTableFieldsType.社員ID, KeyParamType.ConditionPatterns._EQUAL, 社員ID))
            ' The added SEQ condition narrows the delete to one 社員ID and SEQ pair.
            keys.Add(New KeyParamType(作業予定設定テーブルTableFieldsType.SEQ, KeyParamType.ConditionPatterns._EQUAL, seq))

            Return MyBase.Delete(keys)
        End Function
        Public Function SelectByIdAndDay(ByVal 社員ID As Int32) As Boolean

            Dim keys As New List(Of KeyParamType)

            keys.Add(New KeyParamType(作業予定設定テーブルTableFieldsType.社員ID, KeyParamType.ConditionPatterns._EQUAL, 社員ID))

            Dim orders As New List(Of OrderParamType)

            ' Descending SEQ puts the highest SEQ first, so entries with SEQ 1, 2 and 3 come back
            ' as 3, 2, 1.
            orders.Add(New OrderParamType(作業予定設定テーブルTableFieldsType.SEQ, OrderParamType.OrderPatterns._DESC))

            Return MyBase.Select(keys, orders)
        End Function

        Public Function SelectByIdAndDay2(ByVal 社員ID As Int32) As Boolean

            ' The condition text names the column directly as 社員id, not through the field enum, so
            ' for 社員ID 7 the text is "社員id = 7".
            Dim userSql As String = String.Format("社員id = {0}", 社員ID)

            Dim orders As New List(Of OrderParamType)

            ' Ascending here, the opposite of SelectByIdAndDay.
            orders.Add(New OrderParamType(作業予定設定テーブルTableFieldsType.SEQ, OrderParamType.OrderPatterns._ASC))

            Return MyBase.Select(userSql, orders)
        End Function

        Public Function SelectByIdAndDay3(ByVal 社員ID As Int32, appendSQL As String) As Boolean

            ' appendSQL is placed after one space following the employee condition. With 社員ID 7
            ' and appendSQL "AND SEQ > 3", the text becomes "社員id = 7 AND SEQ > 3".
            Dim userSql As String = String.Format("社員id = {0} {1}", 社員ID, appendSQL)

            Dim orders As New List(Of OrderParamType)

            orders.Add(New OrderParamType(作業予定設定テーブルTableFieldsType.SEQ, OrderParamType.OrderPatterns._ASC))

            Return MyBase.Select(userSql, orders)
        End Function


    End Class


    ''' <summary>
    ''' Adds no members to DataSetControler. Its one instance here is the shared field that the
    ''' accessor passes to its base.
    ''' </summary>
    Friend Class 作業予定設定テーブルDataSetControler
        Inherits DataSetControler(Of 作業予定設定テーブルTableDataSetType)

        Protected Friend Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace
