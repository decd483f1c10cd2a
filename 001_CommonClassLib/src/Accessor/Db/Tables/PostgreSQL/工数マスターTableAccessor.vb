' Wraps the 工数マスター table for PostgreSQL by building _EQUAL KeyParamType lists and delegating to
' the inherited Select, Update and Delete. Lookups can go either by the Integer 工数ID or by a 社員ID
' and 日付 pair. Update and delete accept only 工数ID. Full reads are ordered by 工数ID.
Option Strict On
Option Explicit On
Option Infer Off

Imports Npgsql
Imports NpgsqlTypes

Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    Public Class 工数マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 工数マスターTableDataSetType)

        Private Const TARGET_TABLE_NAME As String = "工数マスター"
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 工数マスターTableDataSetType) = _
            New 工数マスターDataSetControler()

        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        Public Overloads Function getData() As List(Of 工数マスターTableDataSetType)
            Return MyBase._getData()
        End Function

        Public Overloads Function getData(ByVal index As Integer) As 工数マスターTableDataSetType
            Return MyBase._getData(index)
        End Function

        ''' <summary>
        ''' Full reads sort by 工数ID ascending.
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)
			Dim ret As List(Of OrderParamType) = New List(Of OrderParamType)
			ret.Add(New OrderParamType( _
                工数マスターTableFieldsType.工数ID, _
                OrderParamType.OrderPatterns._ASC))
			Return ret
        End Function

        'キー項目での検索を行う
        Public Function SelectByKey( _
                ByVal 工数ID As Integer) As Boolean
            '検索条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' A single equality condition on 工数ID, with the base Select's Boolean returned
            ' unchanged.
            keyList.Add(New KeyParamType( _
                工数マスターTableFieldsType.工数ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工数ID))
            Return MyBase.Select(keyList)
        End Function

        ''' <summary>
        ''' This overload is told apart by its signature (Integer, Date) and searches on 社員ID and 日付
        ''' instead of 工数ID.
        ''' </summary>
        Public Function SelectByKey( _
                ByVal 社員ID As Integer, _
                ByVal 日付 As Date) As Boolean
            '検索条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            keyList.Add(New KeyParamType( _
                工数マスターTableFieldsType.社員ID, _
                KeyParamType.ConditionPatterns._EQUAL, 社員ID))
            ' 日付 is passed as the whole Date value, so any time part it carries becomes part of
            ' the equality condition.
            keyList.Add(New KeyParamType( _
                工数マスターTableFieldsType.日付, _
                KeyParamType.ConditionPatterns._EQUAL, 日付))
            Return MyBase.Select(keyList)
        End Function

		'キー項目でレコードを更新する
        Public Function UpdateByKey( _
                ByVal 工数ID As Integer, _
                ByVal updateDatas As List(Of FieldValueType)) As Integer

            '更新条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' Only 工数ID can scope an update, so a row found through the 社員ID and 日付 search has to
            ' be updated by its 工数ID.
            keyList.Add(New KeyParamType( _
                工数マスターTableFieldsType.工数ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工数ID))

            Return MyBase.Update(keyList, updateDatas)
        End Function

		'キー項目でレコードを削除する
        Public Function DeleteByKey( _
                ByVal 工数ID As Integer) As Integer
            '削除条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' Deletes by 工数ID alone and returns the Integer from the base Delete.
            keyList.Add(New KeyParamType( _
                工数マスターTableFieldsType.工数ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工数ID))

            Return MyBase.Delete(keyList)
        End Function

    End Class

	''' <summary>
	''' An empty subclass; its single instance lives in the accessor's Shared DATASET_CONTROLER
	''' field.
	''' </summary>
	Friend Class 工数マスターDataSetControler
		Inherits DataSetControler(Of 工数マスターTableDataSetType)

		Protected Friend Sub New()
			MyBase.New()
		End Sub
    End Class

End Namespace
