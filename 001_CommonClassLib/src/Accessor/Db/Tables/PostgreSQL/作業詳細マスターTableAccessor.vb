' Wraps the 作業詳細マスター table for PostgreSQL by turning 工程ID, 作業ID and 作業詳細ID values into
' KeyParamType equality conditions and OrderParamType sort entries, then delegating to the
' inherited Select, Update and Delete. Select, update and delete each come in three overloads that
' fix three, two or one leading key columns. The shorter forms reach every row under one 工程ID, or
' under one 工程ID and 作業ID pair. Row data is read back through the typed getData wrappers, and
' full-table reads are sorted by SetOrderForSelectAll.
Option Strict On
Option Explicit On
Option Infer Off

Imports Npgsql
Imports NpgsqlTypes

Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' Binds the generic PostgreSQL table accessor to 作業詳細マスターTableDataSetType and adds no instance
    ''' state of its own.
    ''' </summary>
    Public Class 作業詳細マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 作業詳細マスターTableDataSetType)

        Private Const TARGET_TABLE_NAME As String = "作業詳細マスター"
        ''' <summary>
        ''' Because the field is Shared, one controller instance is created for the class and handed
        ''' to every accessor built from it.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 作業詳細マスターTableDataSetType) = _
            New 作業詳細マスターDataSetControler()

        ''' <summary>
        ''' The caller's PostgreSQLDbAccessor is passed through together with this table's shared
        ''' controller and name, and nothing else is set up here.
        ''' </summary>
        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' Overloads exposes the inherited _getData under a public name that returns the concrete
        ''' row type instead of the generic one.
        ''' </summary>
        Public Overloads Function getData() As List(Of 作業詳細マスターTableDataSetType)
            Return MyBase._getData()
        End Function

        ''' <summary>
        ''' index is forwarded unchanged to _getData, so any range check is left to the base.
        ''' </summary>
        Public Overloads Function getData(ByVal index As Integer) As 作業詳細マスターTableDataSetType
            Return MyBase._getData(index)
        End Function

        ''' <summary>
        ''' Supplies the order the base uses for a full read: 工程ID, then 作業ID, then 作業詳細ID, all
        ''' ascending, which is the same three-part key the SelectByKey overloads filter on.
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)
			Dim ret As List(Of OrderParamType) = New List(Of OrderParamType)
			ret.Add(New OrderParamType( _
                作業詳細マスターTableFieldsType.工程ID, _
                OrderParamType.OrderPatterns._ASC))
			ret.Add(New OrderParamType( _
                作業詳細マスターTableFieldsType.作業ID, _
                OrderParamType.OrderPatterns._ASC))
			ret.Add(New OrderParamType( _
                作業詳細マスターTableFieldsType.作業詳細ID, _
                OrderParamType.OrderPatterns._ASC))
			Return ret
        End Function

        'キー項目での検索を行う
        Public Function SelectByKey( _
                ByVal 工程ID As Integer, _
                ByVal 作業ID As Integer, _
                ByVal 作業詳細ID As Integer) As Boolean
            '検索条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' All three key columns get an _EQUAL condition, so no order list is passed. The base
            ' Select's Boolean is returned as is.
            keyList.Add(New KeyParamType( _
                    作業詳細マスターTableFieldsType.工程ID, _
                    KeyParamType.ConditionPatterns._EQUAL, 工程ID))
            keyList.Add(New KeyParamType( _
                    作業詳細マスターTableFieldsType.作業ID, _
                    KeyParamType.ConditionPatterns._EQUAL, 作業ID))
            keyList.Add(New KeyParamType( _
                    作業詳細マスターTableFieldsType.作業詳細ID, _
                    KeyParamType.ConditionPatterns._EQUAL, 作業詳細ID))
            Return MyBase.Select(keyList)
        End Function

        ''' <summary>
        ''' Fixes only 工程ID and 作業ID, so every 作業詳細ID under that pair can come back.
        ''' </summary>
        Public Function SelectByKey( _
                ByVal 工程ID As Integer, _
                ByVal 作業ID As Integer) As Boolean
            '検索条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            keyList.Add(New KeyParamType( _
                    作業詳細マスターTableFieldsType.工程ID, _
                    KeyParamType.ConditionPatterns._EQUAL, 工程ID))
            keyList.Add(New KeyParamType( _
                    作業詳細マスターTableFieldsType.作業ID, _
                    KeyParamType.ConditionPatterns._EQUAL, 作業ID))

            ' Only 作業詳細ID needs sorting because both filtered columns are equal across the
            ' results. For example, (1, 2) returns rows (1, 2, x) ordered by x ascending.
            Dim orderList As List(Of OrderParamType) = New List(Of OrderParamType)
            orderList.Add(New OrderParamType( _
                    作業詳細マスターTableFieldsType.作業詳細ID, _
                    OrderParamType.OrderPatterns._ASC))
            Return MyBase.Select(keyList, orderList)
        End Function

        ''' <summary>
        ''' Fixes only 工程ID, so the other two key columns vary across the results.
        ''' </summary>
        Public Function SelectByKey( _
                ByVal 工程ID As Integer) As Boolean
            '検索条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            keyList.Add(New KeyParamType( _
                    作業詳細マスターTableFieldsType.工程ID, _
                    KeyParamType.ConditionPatterns._EQUAL, 工程ID))

            ' Sorts by 作業ID and then 作業詳細ID, which reproduces the SetOrderForSelectAll order
            ' within one 工程ID.
            Dim orderList As List(Of OrderParamType) = New List(Of OrderParamType)
            orderList.Add(New OrderParamType( _
                    作業詳細マスターTableFieldsType.作業ID, _
                    OrderParamType.OrderPatterns._ASC))
            orderList.Add(New OrderParamType( _
                    作業詳細マスターTableFieldsType.作業詳細ID, _
                    OrderParamType.OrderPatterns._ASC))
            Return MyBase.Select(keyList, orderList)
        End Function

		'キー項目でレコードを更新する
        Public Function UpdateByKey( _
                ByVal 工程ID As Integer, _
                ByVal 作業ID As Integer, _
                ByVal 作業詳細ID As Integer, _
                ByVal updateDatas As List(Of FieldValueType)) As Integer

            '更新条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' The full three-column key scopes the update to one 工程ID, 作業ID and 作業詳細ID
            ' combination. updateDatas is passed through unchecked, so the caller alone decides
            ' which columns change.
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.工程ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工程ID))
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.作業ID, _
                KeyParamType.ConditionPatterns._EQUAL, 作業ID))
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.作業詳細ID, _
                KeyParamType.ConditionPatterns._EQUAL, 作業詳細ID))

            ' Returns the Integer from the base Update unchanged.
            Return MyBase.Update(keyList, updateDatas)
        End Function
        
        'キー項目でレコードを更新する
        Public Function UpdateByKey( _
                ByVal 工程ID As Integer, _
                ByVal 作業ID As Integer, _
                ByVal updateDatas As List(Of FieldValueType)) As Integer

            '更新条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' With no 作業詳細ID condition, the same updateDatas applies to every row under this 工程ID
            ' and 作業ID.
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.工程ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工程ID))
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.作業ID, _
                KeyParamType.ConditionPatterns._EQUAL, 作業ID))

            Return MyBase.Update(keyList, updateDatas)
        End Function
        
        'キー項目でレコードを更新する
        Public Function UpdateByKey( _
                ByVal 工程ID As Integer, _
                ByVal updateDatas As List(Of FieldValueType)) As Integer

            '更新条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' Only 工程ID is constrained. For example, UpdateByKey(5, data) writes data into every
            ' row whose 工程ID is 5.
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.工程ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工程ID))

            Return MyBase.Update(keyList, updateDatas)
        End Function

		'キー項目でレコードを削除する
        Public Function DeleteByKey( _
                ByVal 工程ID As Integer, _
                ByVal 作業ID As Integer, _
                ByVal 作業詳細ID As Integer) As Integer
            '削除条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' Uses the same three equality conditions as the full-key SelectByKey and UpdateByKey,
            ' so it addresses the same row they do.
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.工程ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工程ID))
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.作業ID, _
                KeyParamType.ConditionPatterns._EQUAL, 作業ID))
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.作業詳細ID, _
                KeyParamType.ConditionPatterns._EQUAL, 作業詳細ID))

            Return MyBase.Delete(keyList)
        End Function
        
        'キー項目でレコードを削除する
        Public Function DeleteByKey( _
                ByVal 工程ID As Integer, _
                ByVal 作業ID As Integer) As Integer
            '削除条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' With no 作業詳細ID condition, this deletes every row under the 工程ID and 作業ID pair.
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.工程ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工程ID))
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.作業ID, _
                KeyParamType.ConditionPatterns._EQUAL, 作業ID))

            Return MyBase.Delete(keyList)
        End Function
        
        'キー項目でレコードを削除する
        Public Function DeleteByKey( _
                ByVal 工程ID As Integer) As Integer
            '削除条件を設定
            Dim keyList As List(Of KeyParamType) = New List(Of KeyParamType)
            ' This is the broadest delete: the single 工程ID condition removes every row with that
            ' 工程ID, whatever its 作業ID or 作業詳細ID.
            keyList.Add(New KeyParamType( _
                作業詳細マスターTableFieldsType.工程ID, _
                KeyParamType.ConditionPatterns._EQUAL, 工程ID))

            Return MyBase.Delete(keyList)
        End Function

    End Class

	''' <summary>
	''' An empty subclass that closes DataSetControler over this row type, so all of its behaviour
	''' is inherited.
	''' </summary>
	Friend Class 作業詳細マスターDataSetControler
		Inherits DataSetControler(Of 作業詳細マスターTableDataSetType)

		''' <summary>
		''' Protected Friend lets the accessor in this assembly create the shared instance.
		''' </summary>
		Protected Friend Sub New()
			MyBase.New()
		End Sub
    End Class

End Namespace
