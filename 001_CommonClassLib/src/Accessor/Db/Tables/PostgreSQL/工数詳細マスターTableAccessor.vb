' Wraps the 工数詳細マスター table for PostgreSQL by building _EQUAL KeyParamType lists over 工数詳細ID, 工数ID,
' NO3, NO4 and 開始時間 and passing them to the inherited Select, Update or Delete. Rows can be looked
' up by 工数詳細ID, by all rows of one 工数ID, or by a four-column combination. Updates go by 工数詳細ID
' only, while deletes go either by 工数詳細ID or by 工数ID. Full reads are sorted by 工数詳細ID, and rows
' come back through the typed getData wrappers.
Option Strict On
Option Explicit On
Option Infer Off

Imports Npgsql
Imports NpgsqlTypes

Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    Public Class 工数詳細マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 工数詳細マスターTableDataSetType)

        Private Const TARGET_TABLE_NAME As String = "工数詳細マスター"
        ''' <summary>
        ''' Public copy of the table name so callers can refer to it without constructing an
        ''' accessor.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 工数詳細マスターTableDataSetType) = _
            New 工数詳細マスターDataSetControler()

        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        Public Overloads Function getData() As List(Of 工数詳細マスターTableDataSetType)
            Return MyBase._getData()
        End Function

        Public Overloads Function getData(ByVal index As Integer) As 工数詳細マスターTableDataSetType
            Return MyBase._getData(index)
        End Function

        ''' <summary>
        ''' Full reads sort by 工数詳細ID ascending.
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)
			Dim ret As List(Of OrderParamType) = New List(Of OrderParamType)
			ret.Add(New OrderParamType( _
                工数詳細マスターTableFieldsType.工数詳細ID, _
                OrderParamType.OrderPatterns._ASC))
			Return ret
        End Function

        'キー項目での検索を行う
        Public Function SelectByKey( _
                ByVal 工数詳細ID As Integer) As Boolean
            '検索条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' A single equality condition on 工数詳細ID, with the base Select's Boolean returned
            ' unchanged.
            keyList.Add(New KeyParamType( _
                工数詳細マスターTableFieldsType.工数詳細ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工数詳細ID))
            Return MyBase.Select(keyList)
        End Function

        ''' <summary>
        ''' Looks up by four columns instead of 工数詳細ID: 工数ID, NO3, NO4 and 開始時間, each tested with
        ''' _EQUAL.
        ''' </summary>
        Public Function SelectByKey2( _
                ByVal 工数ID As Integer, _
                ByVal NO3 As Integer, _
                ByVal NO4 As Integer, _
                ByVal 開始時間 As Date) As Boolean
            '検索条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            keyList.Add(New KeyParamType( _
                工数詳細マスターTableFieldsType.工数ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工数ID))
            keyList.Add(New KeyParamType( _
                工数詳細マスターTableFieldsType.NO3, _
                KeyParamType.ConditionPatterns._EQUAL, NO3))
            keyList.Add(New KeyParamType( _
                工数詳細マスターTableFieldsType.NO4, _
                KeyParamType.ConditionPatterns._EQUAL, NO4))
            ' 開始時間 is passed as a full Date, so its date and time parts both take part in the
            ' comparison.
            keyList.Add(New KeyParamType( _
                工数詳細マスターTableFieldsType.開始時間, _
                KeyParamType.ConditionPatterns._EQUAL, 開始時間))
            Return MyBase.Select(keyList)
        End Function

        ''' <summary>
        ''' Filters on 工数ID, the same condition DeleteByManHour uses, so it returns every row that
        ''' DeleteByManHour would remove for that value.
        ''' </summary>
        Public Function SelectByProductID( _
                ByVal 工数ID As Integer) As Boolean
            '検索条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            keyList.Add(New KeyParamType( _
                工数詳細マスターTableFieldsType.工数ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工数ID))
            Return MyBase.Select(keyList)
        End Function


		'キー項目でレコードを更新する
        Public Function UpdateByKey( _
                ByVal 工数詳細ID As Integer, _
                ByVal updateDatas As List(Of FieldValueType)) As Integer

            '更新条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' Updates are scoped by 工数詳細ID only. There is no overload for updating all rows of one
            ' 工数ID.
            keyList.Add(New KeyParamType( _
                工数詳細マスターTableFieldsType.工数詳細ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工数詳細ID))

            Return MyBase.Update(keyList, updateDatas)
        End Function

		'キー項目でレコードを削除する
        Public Function DeleteByKey( _
                ByVal 工数詳細ID As Integer) As Integer
            '削除条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' Removes by 工数詳細ID, which is the same key that SelectByKey(Integer) and UpdateByKey
            ' use.
            keyList.Add(New KeyParamType( _
                工数詳細マスターTableFieldsType.工数詳細ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工数詳細ID))

            Return MyBase.Delete(keyList)
        End Function

        ''' <summary>
        ''' Deletes by 工数ID rather than 工数詳細ID, so every row carrying that 工数ID is removed in one
        ''' call. For example, DeleteByManHour(7) clears every row whose 工数ID is 7.
        ''' </summary>
        Public Function DeleteByManHour( _
                ByVal 工数ID As Integer) As Integer
            '削除条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            keyList.Add(New KeyParamType( _
                工数詳細マスターTableFieldsType.工数ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工数ID))

            Return MyBase.Delete(keyList)
        End Function

    End Class

	''' <summary>
	''' An empty controller subclass, instantiated once by the accessor's Shared field.
	''' </summary>
	Friend Class 工数詳細マスターDataSetControler
		Inherits DataSetControler(Of 工数詳細マスターTableDataSetType)

		Protected Friend Sub New()
			MyBase.New()
		End Sub
    End Class

End Namespace
