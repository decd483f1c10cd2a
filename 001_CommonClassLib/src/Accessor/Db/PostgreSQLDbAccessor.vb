' Wraps one Npgsql connection and an optional transaction for PostgreSQL access. The constructor
' only builds the connection; Connect and Disconnect open and close it. SelectBySql fills a
' DataTable and returns its rows, and ExcuteSql runs a statement and returns the affected row
' count. Transaction returns this same object as the transaction controller, and while a
' transaction begun here is open, ExcuteSql enlists its commands in it. Parameter values bind to
' the names parameter0, parameter1 and so on in list order, so the SQL text must use those names.
Imports Npgsql
Imports CommonClassLib.Types.Db

Namespace Accessor.Db

    Public Class PostgreSQLDbAccessor
        Implements IDbAccessor
        Implements IDbTransactionControl


#Region "フィールド"

        ''' <summary>
        ''' One connection is shared by every call. ExcuteSql needs it open through Connect, because
        ''' ExecuteNonQuery does not open it.
        ''' </summary>
        Protected con As NpgsqlConnection = Nothing

        ''' <summary>
        ''' Nothing when no transaction is active. Commit and Rollback reset it to Nothing, which is
        ''' how TransactionHaveBegun tells whether one is open.
        ''' </summary>
        Protected tran As NpgsqlTransaction = Nothing

#End Region

#Region "関数"

        Protected Friend Sub New(ByVal aServerName As String, ByVal aPort As Integer, ByVal aUserId As String, ByVal aPassword As String, ByVal aDatabaseName As String)

            ' Builds a semicolon-separated key=value list in Npgsql's connection string format,
            ' with each value inserted as given.
            Dim connection As New Text.StringBuilder
            With connection
                .AppendFormat("Server={0};", aServerName)
                .AppendFormat("Port={0};", aPort)
                .AppendFormat("User Id={0};", aUserId)
                .AppendFormat("Password={0};", aPassword)
                .AppendFormat("Database={0};", aDatabaseName)
            End With

            con = New NpgsqlConnection(connection.ToString)

        End Sub

        Public Sub Connect() Implements IDbAccessor.Connect
            con.Open()
        End Sub

        Public Sub Disconnect() Implements IDbAccessor.Disconnect
            con.Close()
        End Sub


        ''' <summary>
        ''' sql文より取得を行う
        ''' </summary>
        ''' <param name="sql">SELECT文</param>
        ''' <returns>DataRowCollection</returns>
        ''' <remarks></remarks>
        Protected Friend Function SelectBySql(ByVal sql As String) As DataRowCollection Implements IDbAccessor.SelectBySql

            ' Unlike ExcuteSql, this command is created without tran.
            Dim cmd As New NpgsqlCommand(sql, con)
            Dim adapter As New NpgsqlDataAdapter(cmd)
            Dim table As New DataTable
            ' DbDataAdapter.Fill opens a closed connection and closes it again afterwards. A query
            ' with no rows gives an empty collection, not Nothing.
            adapter.Fill(table)

            Return table.Rows

        End Function
        ''' <summary>
        ''' sql文より取得を行う
        ''' </summary>
        ''' <param name="sql">SELECT文</param>
        ''' <returns>DataRowCollection</returns>
        ''' <remarks></remarks>
        Protected Friend Function SelectBySql(ByVal sql As String, ByVal parameters As List(Of FieldValueType)) As DataRowCollection Implements IDbAccessor.SelectBySql

            'パラメータのタイプを変換する
            Dim cmd As New NpgsqlCommand(sql, con)
            'パラメータ数、パラメータタイプを確認＋設定
            Dim vals() As FieldValueType = parameters.ToArray()
            ' parameters must not be Nothing; an empty list runs the SQL with no parameters. The
            ' third entry binds to parameter2.
            Dim count As Integer = 0
            For count = 0 To vals.Length - 1
                Dim vo As FieldValueType = vals(count)
                Dim param As String = String.Format("{0}{1}", "parameter", count)
                Dim type As Data.DbType = Data.DbType.AnsiString
                ' The field's Types value chooses the DbType. A type not listed here stays
                ' AnsiString.
                Select Case vo.field.Types
                    Case FieldType.fieldTypes._CHARACTER
                        type = Data.DbType.[String]
                    Case FieldType.fieldTypes._BIG_INTEGER
                        type = Data.DbType.Int64
                    Case FieldType.fieldTypes._INTEGER
                        type = Data.DbType.Int32
                    Case FieldType.fieldTypes._DOUBLE
                        type = Data.DbType.Double
                    Case FieldType.fieldTypes._DATE
                        type = Data.DbType.Date
                    Case FieldType.fieldTypes._TIMESTAMP
                        type = Data.DbType.DateTime
                    Case FieldType.fieldTypes._BOOLEAN
                        type = Data.DbType.Boolean
                    Case FieldType.fieldTypes._DECIMAL
                        type = Data.DbType.Decimal
                End Select
                cmd.Parameters.Add(New NpgsqlParameter(param, type))
                ' A Nothing value is sent as DBNull, so the database gets SQL NULL.
                cmd.Parameters.Item(param).Value = If(vo.value Is Nothing, DBNull.Value, vo.value)

            Next

            Dim adapter As New NpgsqlDataAdapter(cmd)
            Dim table As New DataTable
            adapter.Fill(table)

            Return table.Rows

        End Function

        ''' <summary>
        ''' sql文より挿入更新削除を行う
        ''' </summary>
        ''' <param name="sql">INSERT,UPDATE,DELETE文</param>
        ''' <remarks></remarks>
        Protected Friend Function ExcuteSql(ByVal sql As String) As Integer Implements IDbAccessor.ExcuteSql

            Dim cmd As NpgsqlCommand
            ' While a transaction begun through this object is open, the command joins it.
            ' Otherwise PostgreSQL commits each statement on its own.
            If tran Is Nothing Then
                cmd = New NpgsqlCommand(sql, con)
            Else
                cmd = New NpgsqlCommand(sql, con, tran)
            End If

            Return cmd.ExecuteNonQuery

        End Function

        ''' <summary>
        ''' sql文より挿入更新削除を行う
        ''' </summary>
        ''' <param name="sql">INSERT,UPDATE,DELETE文</param>
        ''' <remarks></remarks>
        Protected Friend Function ExcuteSql(ByVal sql As String, ByVal parameters As List(Of FieldValueType)) As Integer Implements IDbAccessor.ExcuteSql

            Dim cmd As NpgsqlCommand
            If tran Is Nothing Then
                cmd = New NpgsqlCommand(sql, con)
            Else
                cmd = New NpgsqlCommand(sql, con, tran)
            End If
            ' Same name and type mapping as the parameterized SelectBySql: entry n binds to
            ' parametern.
            Dim vals() As FieldValueType = parameters.ToArray()
            Dim count As Integer = 0
            For count = 0 To vals.Length - 1
                Dim vo As FieldValueType = vals(count)
                Dim param As String = String.Format("{0}{1}", "parameter", count)
                Dim type As Data.DbType = Data.DbType.AnsiString
                Select Case vo.field.Types
                    Case FieldType.fieldTypes._CHARACTER
                        type = Data.DbType.[String]
                    Case FieldType.fieldTypes._BIG_INTEGER
                        type = Data.DbType.Int64
                    Case FieldType.fieldTypes._INTEGER
                        type = Data.DbType.Int32
                    Case FieldType.fieldTypes._DOUBLE
                        type = Data.DbType.Double
                    Case FieldType.fieldTypes._DATE
                        type = Data.DbType.Date
                    Case FieldType.fieldTypes._TIMESTAMP
                        type = Data.DbType.DateTime
                    Case FieldType.fieldTypes._BOOLEAN
                        type = Data.DbType.Boolean
                    Case FieldType.fieldTypes._DECIMAL
                        type = Data.DbType.Decimal
                End Select
                cmd.Parameters.Add(New NpgsqlParameter(param, type))
                cmd.Parameters.Item(param).Value = If(vo.value Is Nothing, DBNull.Value, vo.value)

            Next

            ' Returns the number of rows the statement affected.
            Return cmd.ExecuteNonQuery

        End Function
        ''' <summary>
        ''' Transaction管理クラスの取得
        ''' </summary>
        ''' <returns>DB処理下でのトランザクション管理を行う</returns>
        ''' <remarks></remarks>
        Public Function Transaction() As IDbTransactionControl Implements IDbAccessor.Transaction
            ' Returns Me, so Begin, Commit and Rollback act on the same tran that ExcuteSql reads.
            Return Me
        End Function


        ''' <summary>
        ''' 接続状態の確認
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function State() As ConnectionState
            Return con.State
        End Function

        ''' <summary>
        ''' Transaction開始
        ''' </summary>
        ''' <remarks></remarks>
        Protected Sub TransactionBegin() Implements IDbTransactionControl.Begin
            ' The connection must already be open; the server's default isolation level applies.
            tran = con.BeginTransaction
        End Sub
        Public Sub Begin(ByVal level As System.Data.IsolationLevel) Implements IDbTransactionControl.Begin
            ' Same as TransactionBegin, but with the isolation level the caller chooses.
            tran = con.BeginTransaction(level)
        End Sub

        Public ReadOnly Property GetTransaction As NpgsqlTransaction
            Get
                ' Nothing outside a transaction. A caller building its own NpgsqlCommand can pass
                ' it to join the open transaction.
                Return tran
            End Get
        End Property
        Public ReadOnly Property GetConnection As NpgsqlConnection
            Get
                Return con
            End Get
        End Property

        ''' <summary>
        ''' Transaction終了(Commitにて変更を確定。Rollbackで変更を破棄する。)
        ''' </summary>
        ''' <remarks></remarks>
        Protected Sub TransactionCommit() Implements IDbTransactionControl.Commit
            ' tran is cleared only after Commit returns; if Commit throws, tran stays set and
            ' HaveBegun still reports True.
            tran.Commit()
            tran = Nothing
        End Sub

        ''' <summary>
        ''' 変更破棄及びトランザクション終了
        ''' </summary>
        ''' <remarks></remarks>
        Protected Sub TransactionRollback() Implements IDbTransactionControl.Rollback
            ' As with Commit, a Rollback that throws leaves tran set.
            tran.Rollback()
            tran = Nothing
        End Sub

        ''' <summary>
        ''' トランザクション開始有無の確認
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Function TransactionHaveBegun() As Boolean Implements IDbTransactionControl.HaveBegun
            Return tran IsNot Nothing
        End Function


        ''' <summary>
        ''' Shadows Object.GetType for calls through IDbAccessor. It always returns
        ''' PostgreSQLDbAccessor, even for an instance of a derived class.
        ''' </summary>
        Public Shadows Function [GetType]() As System.Type Implements IDbAccessor.[GetType]
            Return GetType(PostgreSQLDbAccessor)
        End Function
#End Region

    End Class

End Namespace
