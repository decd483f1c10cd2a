' Abstract holder of a DataTable whose columns a subclass defines in SetColumns. Create builds the
' table and must run before any row or count member. Those members dereference MyDataTable, which
' is Nothing until then, so they throw NullReferenceException. Rows enter through AddRow, which
' copies values by column name from a row of any table, or through AddRows for a whole collection.
Imports System.Data

Namespace Types
Public MustInherit Class VirtualDataTableType
    Private _TableName As String = Nothing
    Protected MyDataTable As System.Data.DataTable = Nothing
    Protected Created As Boolean = False

    ''' <summary>
    ''' テーブル名を返す
    ''' </summary>
    Public ReadOnly Property TableName() As String
        Get
            Return _TableName
        End Get
    End Property

    ''' <summary>
    ''' Receives the Columns of a fresh, still empty table named after TableName; the subclass adds
    ''' its columns there.
    ''' </summary>
    Protected MustOverride Sub SetColumns(ByRef aMyColumns As System.Data.DataColumnCollection)

    Protected Sub New(ByVal aTableName As String)
        _TableName = aTableName
        MyDataTable = Nothing
        Created = False
    End Sub

    ''' <summary>
    ''' 新しいDataTableを作成します。<br/>
    ''' すでにDataTAbleが存在している場合は、一度無効化してから新しいDataTableを作成します
    ''' </summary>
    Public Sub Create()
        ' A second Create discards the old table and its rows; references obtained earlier through
        ' GetDataOf still point at the old table.
        If (Created = True) Then
            MyDataTable = Nothing
            Created = False
        End If

        Dim mybuff As System.Data.DataTable = New System.Data.DataTable(_TableName)

        Try
            mybuff.Columns.Clear()
            SetColumns(mybuff.Columns)
            mybuff.Rows.Clear()

            ' Published only after SetColumns returns; if SetColumns throws, the exception
            ' propagates and Created is left False.
            MyDataTable = mybuff
            Created = True

        Catch ex As System.Exception
            Throw (ex)
        Finally
            mybuff = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' DataTableの新しいデータ行を返します
    ''' </summary>
    Public Overridable Function GetNewRow() As System.Data.DataRow
        ' The row has this table's columns but is not added; passing it to AddRow copies its
        ' values into another new row.
        Dim aNewRow As DataRow = MyDataTable.NewRow()
        Return aNewRow
    End Function

    ''' <summary>
    ''' DataTableに新しいデータ行を追加します
    ''' </summary>
    Public Overridable Sub AddRow(ByVal aRowData As System.Data.DataRow)

        ' Example: with columns A and B, a source row holding A and C gives a row whose A is
        ' copied, whose B takes B's DefaultValue (DBNull unless set), and whose C is ignored.
        Dim aNewRow As DataRow = MyDataTable.NewRow()

        Dim aColumn As DataColumn = Nothing

        With aNewRow
            For Each aColumn In MyDataTable.Columns
                'aRowDataにそのカラム名が存在するか探す
                ' 見つかった場合の処理
                If (aRowData.Table.Columns.IndexOf(aColumn.ColumnName) <> (-1)) Then
                    '見つかった場合は、その値を、セットする
                    .Item(aColumn.ColumnName) = aRowData.Item(aColumn.ColumnName)
                Else
                    ' 見つからない場合の処理
                    '見つからない場合は、初期値をセットする
                    .Item(aColumn.ColumnName) = aColumn.DefaultValue
                End If
            Next aColumn
        End With

        ' Rows.Add enforces the table's constraints, so a disallowed null or a duplicate unique
        ' value throws here and the row is not added.
        MyDataTable.Rows.Add(aNewRow)

    End Sub

    ''' <summary>
    ''' DataTableに新しいデータ行集合を追加します
    ''' </summary>
    Public Overridable Sub AddRows(ByVal aRowsData As System.Data.DataRowCollection)
        Dim aRowData As DataRow = Nothing
        ' Rows are added one by one; if one throws, the rows before it stay in the table.
        For Each aRowData In aRowsData
            AddRow(aRowData)
        Next aRowData
    End Sub

    ''' <summary>
    ''' DataTableの全てのデータ行を削除します
    ''' </summary>
    Public Overridable Sub ClearRows()
        MyDataTable.Rows.Clear()
    End Sub

    ''' <summary>
    ''' オブジェクトを返します
    ''' </summary>
    Public Function GetDataOf(ByVal aDataType As GetDataType) As Object
        ' The caller must cast the result; the Else branch answers Nothing only for a value
        ' outside the enum.
        Select Case aDataType
            Case GetDataType.DataTable
                Return MyDataTable
            Case GetDataType.Columns
                Return MyDataTable.Columns
            Case GetDataType.Rows
                Return MyDataTable.Rows
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' 数量を返します
    ''' </summary>
    Public Function GetCountOf(ByVal aCountType As GetCountType) As Integer
        Select Case aCountType
            Case GetCountType.ColumnsCount
                Return MyDataTable.Columns.Count
            Case GetCountType.RowsCount
                Return MyDataTable.Rows.Count
            Case Else
                Return 0
        End Select
    End Function

    Public Function IsCreated() As Boolean
        Return Created
    End Function

    Public Enum GetDataType
        DataTable
        Columns
        Rows
    End Enum

    Public Enum GetCountType
        ColumnsCount
        RowsCount
    End Enum

End Class
End Namespace
