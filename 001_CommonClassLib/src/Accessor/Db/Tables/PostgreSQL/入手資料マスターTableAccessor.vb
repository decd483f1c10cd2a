' Wraps the 入手資料マスター table for PostgreSQL. Each public method turns a String 入手資料ID into a single
' _EQUAL KeyParamType and hands it to the inherited Select, Update or Delete. Full reads are
' sorted by 入手資料名, and row data comes back through the typed getData wrappers.
Option Strict On
Option Explicit On
Option Infer Off

Imports Npgsql
Imports NpgsqlTypes

Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    Public Class 入手資料マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 入手資料マスターTableDataSetType)

        Private Const TARGET_TABLE_NAME As String = "入手資料マスター"
        ''' <summary>
        ''' A public copy of the private table-name constant, so other code can refer to the table
        ''' name without an accessor instance.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 入手資料マスターTableDataSetType) = _
            New 入手資料マスターDataSetControler()

        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        Public Overloads Function getData() As List(Of 入手資料マスターTableDataSetType)
            Return MyBase._getData()
        End Function

        Public Overloads Function getData(ByVal index As Integer) As 入手資料マスターTableDataSetType
            Return MyBase._getData(index)
        End Function

        ''' <summary>
        ''' Full reads sort by 入手資料名 ascending rather than by the 入手資料ID key that lookups use.
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)
			Dim ret As List(Of OrderParamType) = New List(Of OrderParamType)
			ret.Add(New OrderParamType( _
                入手資料マスターTableFieldsType.入手資料名, _
                OrderParamType.OrderPatterns._ASC))
			Return ret
        End Function

        'キー項目での検索を行う
        Public Function SelectByKey( _
                ByVal 入手資料ID As String) As Boolean
            '検索条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' The key is a String, so the condition matches the exact text passed in. The base
            ' Select's Boolean is returned unchanged.
            keyList.Add(New KeyParamType( _
                入手資料マスターTableFieldsType.入手資料ID, _
                KeyParamType.ConditionPatterns._EQUAL, 入手資料ID))
            Return MyBase.Select(keyList)
        End Function

		'キー項目でレコードを更新する
        Public Function UpdateByKey( _
                ByVal 入手資料ID As String, _
                ByVal updateDatas As List(Of FieldValueType)) As Integer

            '更新条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' A single equality condition on 入手資料ID scopes the update, and the columns written
            ' come entirely from updateDatas.
            keyList.Add(New KeyParamType( _
                入手資料マスターTableFieldsType.入手資料ID, _
                KeyParamType.ConditionPatterns._EQUAL, 入手資料ID))

            Return MyBase.Update(keyList, updateDatas)
        End Function

		'キー項目でレコードを削除する
        Public Function DeleteByKey( _
                ByVal 入手資料ID As String) As Integer
            '削除条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' Deletes using that same single condition and returns the Integer from the base
            ' Delete as is.
            keyList.Add(New KeyParamType( _
                入手資料マスターTableFieldsType.入手資料ID, _
                KeyParamType.ConditionPatterns._EQUAL, 入手資料ID))

            Return MyBase.Delete(keyList)
        End Function

    End Class

	''' <summary>
	''' An empty controller subclass whose one instance is held in the accessor's Shared field.
	''' </summary>
	Friend Class 入手資料マスターDataSetControler
		Inherits DataSetControler(Of 入手資料マスターTableDataSetType)

		Protected Friend Sub New()
			MyBase.New()
		End Sub
    End Class

End Namespace
