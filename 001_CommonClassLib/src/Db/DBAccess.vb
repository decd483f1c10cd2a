' Wraps one PostgreSQL connection, opened through Npgsql, and gives each query on the 売上, 顧客, 請求先,
' 請求書, 入金, 業務 and 見積 tables its own method, which builds the SQL text by string concatenation and
' runs it. The constructor only prepares the connection. Connect must run before the write
' methods, and Transaction, Commit and Rollback work on the single transaction object kept beside
' it. Read methods fill a new DataTable and return its Rows, or typed contact objects. Write
' methods call ExecuteNonQuery, and many of them throw ApplicationException unless exactly one row
' changed. New keys come either from MAX-plus-one helpers or from sequences read with nextVal.
Imports Npgsql
Imports System.Text

Namespace Db
    ''' <summary>
    ''' The fields are Protected, so a derived class can run its own commands on the same connection
    ''' and see the same transaction state that isTransaction reports.
    ''' </summary>
    Public Class DBAccess

        ''' <summary>
        ''' The one connection every method in the class uses. It is built in the constructor but
        ''' left closed until Connect opens it, and Disconnect closes it again; nothing in the class
        ''' disposes it.
        ''' </summary>
        Protected _con As NpgsqlConnection = Nothing
        ''' <summary>
        ''' Holds the transaction begun by Transaction and stays Nothing until then. The commands
        ''' below are created with the connection alone and are not given this object; Commit and
        ''' Rollback are the only places that use it.
        ''' </summary>
        Protected _tran As NpgsqlTransaction = Nothing

        '--------------------------------------------------
        '機能：コンストラクタ
        '  引数：aInitParam 初期化情報
        '  戻値：なし
        '--------------------------------------------------
        Public Sub New(ByVal aInitParam As Initialize.InitializingInfo)

            '接続文字列の設定
            Dim Connstr As New StringBuilder

            ' Values are inserted as they are, without quoting, so none of them may contain a
            ' semicolon.
            With Connstr
                ' Each pair ends with a semicolon, so the pieces join into one string such as
                ' Server=host;Port=5432;User Id=...; and the order of the five keys does not
                ' matter to the connection. The string is passed to the NpgsqlConnection built
                ' after this block.
                .AppendFormat("Server={0};", aInitParam.Postgres.IpAddress)
                .AppendFormat("Port={0};", aInitParam.Postgres.Port)
                .AppendFormat("User Id={0};", aInitParam.Postgres.UserName)
                .AppendFormat("Password={0};", aInitParam.Postgres.Password)
                .AppendFormat("Database={0};", aInitParam.Postgres.DbName)
            End With

            '接続オブジェクトの生成
            Me._con = New NpgsqlConnection( _
                            Connstr.ToString)

        End Sub

        '--------------------------------------------------
        '機能：データベースに接続する
        '  引数：なし
        '  戻値：なし
        '--------------------------------------------------
        Public Sub Connect()
            '接続
            Me._con.Open()
        End Sub

        '--------------------------------------------------
        '機能：データベースに切断する
        '  引数：なし
        '  戻値：なし
        '--------------------------------------------------
        Public Sub Disconnect()
            '切断
            Me._con.Close()
        End Sub

        '--------------------------------------------------
        '機能：トランザクション開始
        '  引数：なし
        '  戻値：なし
        '--------------------------------------------------
        Public Sub Transaction()
            'トランザクション開始
            Me._tran = Me._con.BeginTransaction(IsolationLevel.Serializable)
        End Sub

        '--------------------------------------------------
        '機能：トランザクション中かどうか
        '  引数：なし
        '  戻値：True    :トランザクション中
        '        False   :トランザクション中ではない
        '--------------------------------------------------
        Public Function isTransaction() As Boolean

            ' The result depends only on whether Transaction has ever been called on this
            ' instance. Nothing in the class sets _tran back to Nothing, so after Commit or
            ' Rollback this still returns True.
            Dim result As Boolean = False

            If Not Me._tran Is Nothing Then
                result = True
            Else
                result = False
            End If

            Return result

        End Function

        '--------------------------------------------------
        '機能：コミット
        '  引数：なし
        '  戻値：なし
        '--------------------------------------------------
        Public Sub Commit()
            ' Requires an earlier call to Transaction. If _tran is still Nothing this line throws
            ' NullReferenceException, and it does not clear _tran afterwards.
            Me._tran.Commit()
        End Sub

        '--------------------------------------------------
        '機能：ロールバック
        '  引数：なし
        '  戻値：なし
        '--------------------------------------------------
        Public Sub Rollback()
            ' Same precondition as Commit. With Serializable isolation, chosen in Transaction,
            ' PostgreSQL can reject a statement or the commit when concurrent transactions
            ' conflict; after such a failure, this is how the transaction is ended.
            Me._tran.Rollback()
        End Sub

        '--------------------------------------------------
        '機能:顧客マスターデータの得意先コードを降順で取得する
        ' 引数:
        '   なし
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function select顧客マスターMAX得意先コード() As DataRowCollection

            ' Returns one row for every customer, not only the largest code. Codes made only of
            ' digits are cast to integer and all others become 0, so the highest numeric 得意先コード is
            ' in Rows(0) whenever the table is not empty.
            Dim sql As String = String.Empty
            ' Fragments are joined with Environment.NewLine. PostgreSQL reads line breaks as plain
            ' whitespace, so they only change how the statement looks when it is printed or
            ' logged; other methods here leave them out without any effect on the result.
            sql &= "Select" & System.Environment.NewLine
            '得意先コードが数値変換できない場合0とする
            sql &= " (case" & System.Environment.NewLine
            '数値変換できるとき
            sql &= " when (得意先コード ~ '^[0-9]+$') is true then cast(得意先コード as integer)" & System.Environment.NewLine
            '数値変換できない場合0とする
            sql &= " else 0" & System.Environment.NewLine
            sql &= " end" & System.Environment.NewLine
            sql &= " ) as 得意先コード" & System.Environment.NewLine
            sql &= " from 顧客マスター" & System.Environment.NewLine
            ' In ORDER BY, PostgreSQL resolves a bare name to the output column before the table
            ' column, so this sorts on the integer alias. For codes '120', 'A5' and '99' the order
            ' is 120, 99, 0; a text sort would have put '99' before '120'.
            sql &= " order by 得意先コード desc"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            ' Fill opens a closed connection for the duration of the call and closes it again, so
            ' the read methods work even before Connect. The ExecuteNonQuery methods do not open
            ' the connection themselves and need Connect first.
            adp.Fill(dt)

            ' Returning Rows still keeps the schema reachable through each row's Table and its
            ' Columns. A query that matches nothing gives an empty collection, not Nothing.
            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:顧客マスターデータを全取得する
        ' 引数:
        '   なし
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select顧客マスター() As DataRowCollection

            Dim sql As String = String.Empty
            ' There is no where clause and no order by, so every customer comes back in whatever
            ' order PostgreSQL returns, with only these three columns.
            sql &= "Select 得意先コード, 会社名, 顧客id"
            sql &= " From 顧客マスター"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:区分マスターデータを区分idと区分コードを条件に取得する
        ' 引数:
        '   in 区分id:区分id
        '   in 区分コード:区分コード
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select区分マスターFor区分idAnd区分コード(ByVal 区分id As Integer, ByVal 区分コード As Integer) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select 区分コード, 名称"
            sql &= " From 区分マスター"
            ' Both ids are Integer, so the formatted values are plain digits and need no escaping.
            ' Each String.Format call passes the text built so far in as {0} and appends one
            ' condition. For 区分id 3 and 区分コード 2 the statement ends with where "区分id" = 3 and
            ' "区分コード" = 2.
            sql = String.Format("{0} where ""区分id"" = {1}", sql, 区分id)
            sql = String.Format("{0} and ""区分コード"" = {1}", sql, 区分コード)

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            ' An empty collection means the pair does not exist; the method does not treat that as
            ' an error.
            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:区分マスターデータを区分idをキーに取得する
        ' 引数:
        '   in 区分id:区分id
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select区分マスターFor区分id(ByVal 区分id As Integer) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select 区分コード, 名称"
            sql &= " From 区分マスター"
            sql &= " where ""区分id"" = "
            ' The {0}{1} format puts the id straight after the trailing space of the previous
            ' fragment, so 区分id 7 gives where "区分id" = 7.
            sql = String.Format("{0}{1}", sql, 区分id)

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            ' Setting 区分コード as the primary key lets callers use Rows.Find(code) instead of
            ' scanning the rows. If two returned rows share a 区分コード, the assignment throws,
            ' because a DataTable enforces uniqueness on its primary key.
            With dt
                'プライマリーキーを設定する
                Dim pk(0) As DataColumn

                'プライマリーキー列１つ目
                pk(0) = dt.Columns("区分コード")

                'プライマリーキーの設定
                .PrimaryKey = pk
            End With

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:売上管理テーブルデータの伝票番号の次の値を取得する
        ' 引数:
        '   なし
        '戻り値:
        '   伝票番号の次の値
        '--------------------------------------------------
        Public Function Select売上管理テーブルFor伝票番NextVal() As Integer

            Dim sql As String = String.Empty
            ' nextVal advances the sequence and returns the new value. PostgreSQL never hands a
            ' sequence value back, not even on rollback, so every call uses up one number whether
            ' or not a slip is later inserted with it.
            sql &= "Select nextVal('売上管理テーブル_伝票番号_seq')"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim rc As DataRowCollection = dt.Rows
            Dim dr As DataRow = rc(0)
            ' The single cell is converted to text and parsed. nextVal returns a bigint, so
            ' Integer.Parse throws OverflowException once the sequence passes Integer.MaxValue.
            Dim nextId As Integer = Integer.Parse(dr.ItemArray(0).ToString)

            Return nextId

        End Function

        '--------------------------------------------------
        '機能：売上管理テーブルを追加する
        ' 引数:
        '   in 内容
        '戻り値:   0
        '--------------------------------------------------
        Public Function Insert売上管理テーブル( _
            ByVal 伝票番号 As Integer, _
            ByVal 指示書番号 As String, _
            ByVal 顧客ID As Integer, _
            ByVal 営業担当者 As Integer, _
            ByVal 伝票日付 As Date, _
            ByVal 請求日 As Date, _
            ByVal 入金予定日 As Date, _
            ByVal 税区分 As String, _
            ByVal 伝票発行状態 As Integer, _
            ByVal 入金状態 As Integer, _
            ByVal 入力者 As Nullable(Of Integer), _
            ByVal 請求先no As Integer, _
            ByVal メモ As String, _
            ByVal 見積番号 As String, _
            ByVal 課税方法 As Integer, _
            ByVal 合計から値引 As Integer, _
            ByVal 通貨フラグ As Integer, _
            ByVal 為替レート As Nullable(Of Double), _
            ByVal 登録状態 As Integer, _
            ByVal 送付状態 As Integer) As Integer

            ' The function result is set to 0 here and nothing later changes it, so a successful
            ' call returns 0. A failure shows up as an exception, not as a return value.
            Insert売上管理テーブル = 0
            Dim bFlg As Boolean = False

            Try
                Dim sql As String = String.Empty
                sql &= "Insert INTO 売上管理テーブル"
                ' "顧客ID" is double-quoted because PostgreSQL folds unquoted names to lower case,
                ' and quoting keeps the capital letters. The column order here must match the
                ' value order appended below, which is not the parameter order: 為替レート and 送付状態
                ' come before 合計から値引, and 更新日時 sits between 入力者 and "請求先no".
                sql &= "( 伝票番号, 指示書番号, ""顧客ID"", 営業担当者, 伝票日付, 請求日,"
                sql &= "入金予定日, 税区分, 伝票発行状態, 入金状態, 入力者, 更新日時, ""請求先no"","
                sql &= "メモ, 見積番号, 課税方法, 通貨フラグ, 登録状態, 為替レート, 送付状態, 合計から値引 )"
                ' The caller supplies 伝票番号 for the new row. In this class,
                ' Select売上管理テーブルFor伝票番NextVal is the method that draws such a number from the
                ' sequence.
                sql &= String.Format(" VALUES({0} ,", 伝票番号)
                ' Text values go through EscapeSqlText and are then wrapped in single quotes. A
                ' Nothing argument comes back as Nothing, and String.Format prints it as empty
                ' text, so the column gets '' rather than NULL.
                sql &= String.Format("'{0}', ", EscapeSqlText(指示書番号))
                sql &= String.Format("{0}, ", 顧客ID)
                sql &= String.Format("{0}, ", 営業担当者)
                ' Dates are written as yyyy-MM-dd text with any time of day dropped. PostgreSQL
                ' converts the quoted literal to the column's type.
                sql &= String.Format("'{0}', ", 伝票日付.ToString("yyyy-MM-dd"))
                sql &= String.Format("'{0}', ", 請求日.ToString("yyyy-MM-dd"))
                sql &= String.Format("'{0}', ", 入金予定日.ToString("yyyy-MM-dd"))
                ' An empty or Nothing 税区分 is written as SQL NULL. 指示書番号, メモ and 見積番号, by contrast,
                ' store '' when they are Nothing.
                If String.IsNullOrEmpty(税区分) Then
                    sql &= String.Format("{0}, ", "NULL")
                Else
                    sql &= String.Format("'{0}', ", EscapeSqlText(税区分))
                End If
                sql &= String.Format("{0}, ", 伝票発行状態)
                sql &= String.Format("{0}, ", 入金状態)
                ' A Nullable argument is tested with HasValue. If it has a value, String.Format
                ' prints the number; if not, the unquoted keyword Null goes in and the column
                ' becomes NULL.
                If 入力者.HasValue Then
                    sql &= String.Format("{0}, ", 入力者)
                Else
                    sql &= String.Format("{0}, ", "Null")
                End If
                ' 更新日時 comes from the client's clock at the moment the statement is built, not
                ' from the database server, and it keeps hours, minutes and seconds.
                sql &= String.Format("'{0}', ", Date.Now.ToString("yyyy-MM-dd HH:mm:ss"))
                sql &= String.Format("{0}, ", 請求先no)
                sql &= String.Format("'{0}', ", EscapeSqlText(メモ))
                sql &= String.Format("'{0}', ", EscapeSqlText(見積番号))
                ' 課税方法 is an Integer but is written quoted, for example '1', and PostgreSQL casts
                ' the literal to the column type. 合計から値引 at the end is quoted the same way, while
                ' the other numbers go in bare.
                sql &= String.Format("'{0}', ", 課税方法)
                sql &= String.Format("{0}, ", 通貨フラグ)
                sql &= String.Format("{0}, ", 登録状態)
                If 為替レート.HasValue Then
                    sql &= String.Format("{0}, ", 為替レート)
                Else
                    sql &= String.Format("{0}, ", "Null")
                End If
                sql &= String.Format("{0}, ", 送付状態)
                ' The closing parenthesis ends the VALUES list. A column added to the list above
                ' needs its value placed at the matching position before this line.
                sql &= String.Format("'{0}') ", 合計から値引)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                ' ExecuteNonQuery returns how many rows the INSERT added. On a closed connection
                ' it throws instead of opening it, unlike Fill.
                Dim ret As Integer = da.ExecuteNonQuery

                ' Any count other than exactly one raises ApplicationException. The Catch below
                ' passes that exception, like any Npgsql error, on to the caller.
                If ret = 1 Then
                    bFlg = True
                Else
                    Throw New ApplicationException("売上管理テーブル Insert 失敗")
                End If

            Catch ex As Exception
                ' Rethrows whatever left the Try block. No rollback happens here; ending the
                ' transaction is left to the code that called Transaction.
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:売上管理テーブルデータを伝票番号をもとに取得する
        ' 引数:
        '   in 伝票番号:伝票番号
        '戻り値:
        '   売上管理テーブルデータ群
        '--------------------------------------------------
        Public Function Select売上管理テーブルFor伝票番号(ByVal 伝票番号 As Integer) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 売上管理テーブル"
            sql &= " where ""伝票番号"" = "
            ' The slip number is an Integer and is appended without quotes. Select * returns every
            ' column under its database name, and an unknown number gives an empty collection.
            sql = String.Format("{0}{1}", sql, 伝票番号)

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:売上管理テーブルデータを更新する
        ' 引数:
        '   in 内容
        '戻り値:
        '   True:更新成功
        '--------------------------------------------------
        Public Function Update売上管理テーブル( _
            ByVal 伝票番号 As Integer, _
            ByVal 指示書番号 As String,
            ByVal 顧客ID As Integer, _
            ByVal 営業担当者 As Integer, _
            ByVal 伝票日付 As Date, _
            ByVal 請求日 As Date, _
            ByVal 入金予定日 As Date, _
            ByVal 税区分 As String, _
            ByVal 伝票発行状態 As Integer, _
            ByVal 入金状態 As Integer, _
            ByVal 入力者 As Nullable(Of Integer), _
            ByVal 請求先no As Integer, _
            ByVal メモ As String, _
            ByVal 見積番号 As String, _
            ByVal 課税方法 As Integer, _
            ByVal 合計から値引 As Integer, _
            ByVal 通貨フラグ As Integer, _
            ByVal 為替レート As Nullable(Of Double), _
            ByVal 登録状態 As Integer, _
            ByVal 送付状態 As Integer) As Boolean

            ' The False set here never reaches a caller. The method either sets True after exactly
            ' one row matched, or throws when zero or several rows matched.
            Update売上管理テーブル = False

            Try

                Dim sql As String = String.Empty
                sql &= "Update 売上管理テーブル"
                sql &= " set"
                ' Every column except 伝票番号 is overwritten, so a caller changing one field must
                ' pass the current values of all the others. 更新日時 is reset to the client's current
                ' time on each call.
                sql &= String.Format("""指示書番号""='{0}', ", EscapeSqlText(指示書番号))
                sql &= String.Format("""顧客ID""={0}, ", 顧客ID)
                sql &= String.Format("""営業担当者""={0}, ", 営業担当者)
                sql &= String.Format("""伝票日付""='{0}', ", 伝票日付.ToString("yyyy-MM-dd"))
                sql &= String.Format("""請求日""='{0}', ", 請求日.ToString("yyyy-MM-dd"))
                sql &= String.Format("""入金予定日""='{0}', ", 入金予定日.ToString("yyyy-MM-dd"))
                ' Same rule as in the insert: an empty 税区分 becomes NULL, while Nothing for the
                ' other text columns becomes ''.
                If String.IsNullOrEmpty(税区分) Then
                    sql &= String.Format("""税区分""={0}, ", "Null")
                Else
                    sql &= String.Format("""税区分""='{0}', ", EscapeSqlText(税区分))
                End If
                sql &= String.Format("""伝票発行状態""={0}, ", 伝票発行状態)
                sql &= String.Format("""入金状態""={0}, ", 入金状態)
                If 入力者.HasValue Then
                    sql &= String.Format("""入力者""={0}, ", 入力者)
                Else
                    sql &= String.Format("""入力者""={0}, ", "Null")
                End If
                sql &= String.Format("""更新日時""='{0}', ", Date.Now.ToString("yyyy-MM-dd HH:mm:ss"))
                sql &= String.Format("""請求先no""={0}, ", 請求先no)
                sql &= String.Format("""メモ""='{0}', ", EscapeSqlText(メモ))
                ' Unlike the insert, 課税方法 and 合計から値引 are written unquoted here; PostgreSQL accepts
                ' both forms for a numeric column.
                sql &= String.Format("""課税方法""={0}, ", 課税方法)
                sql &= String.Format("""合計から値引""={0}, ", 合計から値引)
                sql &= String.Format("""通貨フラグ""={0}, ", 通貨フラグ)
                sql &= String.Format("""登録状態""={0}, ", 登録状態)
                If 為替レート.HasValue Then
                    sql &= String.Format("""為替レート""={0}, ", 為替レート)
                Else
                    sql &= String.Format("""為替レート""={0}, ", "Null")
                End If
                sql &= String.Format("""送付状態""={0}, ", 送付状態)
                ' This assignment is the last one in the set list and carries no trailing comma. A
                ' column added after it needs a comma moved here.
                sql &= String.Format("""見積番号""='{0}' ", EscapeSqlText(見積番号))
                ' The key is quoted, for example '123'. PostgreSQL casts the literal to the column
                ' type, so the match behaves like a plain numeric comparison.
                sql &= String.Format(" where ""伝票番号""='{0}'", 伝票番号)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                ' Zero rows means no slip has this number; that also ends in the
                ' ApplicationException.
                If ret = 1 Then
                    Update売上管理テーブル = True
                Else
                    Throw New ApplicationException("売上管理テーブル Update 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:売上管理テーブルデータを削除する
        ' 引数:
        '   in 伝票番号:伝票番号
        '戻り値:
        '   True:削除成功
        '--------------------------------------------------
        Public Function Delete売上管理テーブル(ByVal 伝票番号 As Integer) As Boolean

            ' Throws when the number matches no row, so deleting a slip that is already gone is
            ' reported as a failure. Delete売上管理テーブルFrom伝票番号 runs the same statement without that
            ' check.
            Delete売上管理テーブル = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 売上管理テーブル"
                sql &= String.Format(" where ""伝票番号""='{0}'", 伝票番号)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Delete売上管理テーブル = True
                Else
                    Throw New ApplicationException("売上管理テーブル Delete 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:売上明細テーブルデータの詳細番号の最大値を取得する
        ' 引数:
        '   in:伝票番号
        '戻り値:
        '   詳細番号の最大値（データなしは0）
        '--------------------------------------------------
        Public Function Selectt売上明細テーブルMAX詳細番号(ByVal 伝票番号 As Integer) As Integer

            ' MAX over no rows still returns one row holding NULL. That is why rc(0) exists even
            ' for a slip without details, and why the DBNull test below turns that case into 0.
            ' For details numbered 1, 2 and 5 the result is 5.
            Dim sql As String = String.Empty
            sql &= "Select MAX(詳細番号)"
            sql &= " From 売上明細テーブル"
            sql &= " where ""伝票番号"" = "
            sql = String.Format("{0}{1}", sql, 伝票番号)

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim rc As DataRowCollection = dt.Rows
            Dim dr As DataRow = rc(0)
            Dim retInt As Integer = 0
            ' IsDBNull covers the NULL from an empty group. Integer.Parse would throw on the empty
            ' text that a DBNull value turns into.
            If IsDBNull(dr.ItemArray(0)) Then
                retInt = 0
            Else
                retInt = Integer.Parse(dr.ItemArray(0).ToString)
            End If

            Return retInt

        End Function

        '--------------------------------------------------
        '機能:売上明細テーブルデータを伝票番号をもとに取得する
        ' 引数:
        '   in 伝票番号:伝票番号
        '戻り値:
        '   売上明細テーブルデータ群
        '--------------------------------------------------
        Public Function Select売上明細テーブルFor伝票番号(ByVal 伝票番号 As Integer) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *" & System.Environment.NewLine
            sql &= " From 売上明細テーブル" & System.Environment.NewLine
            sql &= " where ""伝票番号"" = "
            ' String.Format wraps the text built so far and appends the number. The newline after
            ' it keeps " order by" apart from the digits, so the detail lines come back sorted by
            ' 詳細番号.
            sql = String.Format("{0}{1}", sql, 伝票番号) & System.Environment.NewLine
            sql &= " order by ""詳細番号""" & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:売上明細テーブルデータを更新する
        ' 引数:
        '   in 内容
        '戻り値:
        '   True:更新成功
        '--------------------------------------------------
        Public Function Update売上明細テーブル( _
            ByVal 伝票番号 As Integer, _
            ByVal 詳細番号 As Integer, _
            ByVal 品名 As String, _
            ByVal 詳細内容 As String, _
            ByVal 数量 As Integer, _
            ByVal 単位 As Integer, _
            ByVal 単価 As Double, _
            ByVal 備考 As String, _
            ByVal 指示書no As String, _
            ByVal 売上詳細id As Nullable(Of Integer), _
            ByVal 税込み単価 As Double, _
            ByVal ドル単価 As Nullable(Of Double)) As Boolean

            ' The row is picked by the pair 伝票番号 and 詳細番号, and every other column listed is
            ' overwritten. 売上詳細id and ドル単価 become NULL when their Nullable argument has no value.
            Update売上明細テーブル = False
            Try
                Dim sql As String = String.Empty
                sql &= "Update 売上明細テーブル"
                sql &= " set"
                sql &= String.Format("""品名""='{0}', ", EscapeSqlText(品名))
                sql &= String.Format("""詳細内容""='{0}', ", EscapeSqlText(詳細内容))
                sql &= String.Format("""数量""={0}, ", 数量)
                sql &= String.Format("""単位""={0}, ", 単位)
                ' 単価 and 税込み単価 are Doubles written without quotes, so 1500.5 gives "単価"=1500.5.
                sql &= String.Format("""単価""={0}, ", 単価)
                sql &= String.Format("""指示書no""='{0}', ", EscapeSqlText(指示書no))
                sql &= String.Format("""備考""='{0}', ", EscapeSqlText(備考))
                sql &= String.Format("""税込み単価""={0}, ", 税込み単価)
                If ドル単価.HasValue Then
                    sql &= String.Format("""ドル単価""={0}, ", ドル単価)
                Else
                    sql &= String.Format("""ドル単価""={0}, ", "Null")
                End If

                If 売上詳細id.HasValue Then
                    ' This is the last assignment in the set list, so it has no trailing comma. A
                    ' column added after it needs that comma.
                    sql &= String.Format("""売上詳細id""={0}", 売上詳細id)
                Else
                    sql &= String.Format("""売上詳細id""={0}", "Null")
                End If
                sql &= String.Format(" where ""伝票番号""='{0}'", 伝票番号)
                ' Both key columns are quoted literals that PostgreSQL casts. Exactly one row must
                ' match, or the ApplicationException below is raised.
                sql &= String.Format(" and ""詳細番号""='{0}'", 詳細番号)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Update売上明細テーブル = True
                Else
                    Throw New ApplicationException("売上明細テーブル Update 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:売上明細テーブルデータを削除する
        ' 引数:
        '   in 伝票番号:伝票番号
        '   in 詳細番号:詳細番号
        '戻り値:
        '   True:削除成功
        '--------------------------------------------------
        Public Function Delete売上明細テーブル(ByVal 伝票番号 As Integer, ByVal 詳細番号 As Integer) As Boolean

            ' Removes one detail line identified by both numbers. A pair that matches no row makes
            ' the method throw instead of returning.
            Delete売上明細テーブル = False
            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 売上明細テーブル"
                sql &= String.Format(" where ""伝票番号""='{0}'", 伝票番号)
                sql &= String.Format(" and ""詳細番号""='{0}'", 詳細番号)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Delete売上明細テーブル = True
                Else
                    Throw New ApplicationException("売上明細テーブル Delete 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能：売上明細テーブルを追加する
        ' 引数:
        '   in 内容
        '戻り値:   True:追加成功
        '--------------------------------------------------
        Public Function Insert売上明細テーブル( _
            ByVal 伝票番号 As Integer, _
            ByVal 詳細番号 As Integer, _
            ByVal 品名 As String, _
            ByVal 詳細内容 As String, _
            ByVal 数量 As Integer, _
            ByVal 単位 As Integer, _
            ByVal 単価 As Double, _
            ByVal 備考 As String, _
            ByVal 指示書no As String, _
            ByVal 売上詳細id As Nullable(Of Integer), _
            ByVal 税込み単価 As Double, _
            ByVal ドル単価 As Nullable(Of Double)) As Boolean

            Insert売上明細テーブル = False

            Try
                Dim sql As String = String.Empty
                sql &= "Insert INTO 売上明細テーブル"
                ' 備考 is last in both the column list and the VALUES list even though it is the
                ' eighth parameter. The two lists must keep the same order.
                sql &= "( 伝票番号, 詳細番号, 品名, 詳細内容, 数量, 単位, 単価, 指示書no, 売上詳細id, 税込み単価, ドル単価, 備考 )"
                sql &= " VALUES("
                sql &= String.Format("{0}, ", 伝票番号)
                sql &= String.Format("{0}, ", 詳細番号)
                sql &= String.Format("'{0}', ", EscapeSqlText(品名))
                sql &= String.Format("'{0}', ", EscapeSqlText(詳細内容))
                sql &= String.Format("{0}, ", 数量)
                sql &= String.Format("{0}, ", 単位)
                sql &= String.Format("{0}, ", 単価)
                sql &= String.Format("'{0}', ", EscapeSqlText(指示書no))
                ' As in the update, a missing 売上詳細id or ドル単価 is written as the keyword Null and a
                ' present one as a bare number.
                If 売上詳細id.HasValue Then
                    sql &= String.Format("{0}, ", 売上詳細id)
                Else
                    sql &= String.Format("{0}, ", "Null")
                End If
                sql &= String.Format("{0}, ", 税込み単価)
                If ドル単価.HasValue Then
                    sql &= String.Format("{0}, ", ドル単価)
                Else
                    sql &= String.Format("{0}, ", "Null")
                End If
                ' The closing quote and parenthesis end the statement, so 備考 is the only value
                ' with no trailing comma.
                sql &= String.Format("'{0}')", EscapeSqlText(備考))

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Insert売上明細テーブル = True
                Else
                    Throw New ApplicationException("売上明細テーブル Insert 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:顧客マスターデータを削除する
        ' 引数:
        '   in 顧客id:顧客id
        '戻り値:
        '   True:削除成功
        '--------------------------------------------------
        Public Function Delete顧客マスターFor顧客id(ByVal 顧客id As Integer) As Boolean

            ' Deletes by 顧客id alone. Delete顧客マスター further down also requires the 得意先コード to match.
            Delete顧客マスターFor顧客id = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 顧客マスター"
                sql &= String.Format(" where ""顧客id""={0}", 顧客id)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Delete顧客マスターFor顧客id = True
                Else
                    Throw New ApplicationException("顧客マスター Delete 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:顧客マスターデータを条件を元に検索（AND）して取得する
        ' 引数:
        '   in 得意先コード:得意先コード
        '   in 営業担当者:営業担当者
        '   in ランク:ランク
        '   in 得意先名:得意先名
        '   in 読み仮名:読み仮名
        '   in 取引区分:取引区分
        '   in 年度:年度
        '   in 顧客区分:顧客区分
        '   in 請求先名:請求先名
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select顧客マスターForSearch( _
            ByVal 得意先コード As String, _
            ByVal 営業担当者 As String, _
            ByVal ランク As String, _
            ByVal 得意先名 As String, _
            ByVal 読み仮名 As String, _
            ByVal 取引区分 As String, _
            ByVal 年度 As Integer, _
            ByVal 顧客区分 As Integer, _
            ByVal 請求先名 As String) As DataRowCollection

            ' Builds a single query whose columns, joins and conditions depend on the arguments.
            ' An empty string, 顧客区分 -1 and an empty ランク each mean no condition. The contact, 請求先
            ' and rank tables are left-joined, so one customer can come back on several rows: one
            ' per combination of contact, linked 請求先 and rank row.
            Dim sql As String = String.Empty

            sql &= "Select" & System.Environment.NewLine

            ' The 年度 column and the rank join are added only when ランク is non-empty, so the set of
            ' result columns changes with this argument. Code that reads 年度 has to allow for its
            ' absence.
            If (Not String.IsNullOrEmpty(ランク)) Then
                '年度を検索するのにランクが必須になる
                '選択されている年度を取得する
                sql &= " 顧客年度別ランクマスター.年度," & System.Environment.NewLine
            End If

            sql &= " 顧客マスター.顧客id," & System.Environment.NewLine
            sql &= " 顧客マスター.得意先コード," & System.Environment.NewLine
            sql &= " 顧客マスター.会社名," & System.Environment.NewLine
            sql &= " 顧客担当者マスター.電話番号," & System.Environment.NewLine
            sql &= " 顧客担当者マスター.fax番号," & System.Environment.NewLine
            sql &= " 顧客マスター.住所1," & System.Environment.NewLine
            sql &= " 顧客マスター.住所2," & System.Environment.NewLine
            sql &= " 顧客マスター.登録日 as 顧客登録日," & System.Environment.NewLine
            sql &= " 顧客マスター.取引区分," & System.Environment.NewLine
            sql &= " 社員マスター.氏名," & System.Environment.NewLine
            sql &= " 請求先マスター.請求先名," & System.Environment.NewLine
            sql &= " 請求先マスター.登録日 as 請求先登録日," & System.Environment.NewLine
            sql &= " 区分マスター.名称 as 顧客区分名" & System.Environment.NewLine


            sql &= " From 顧客マスター" & System.Environment.NewLine

            If (Not String.IsNullOrEmpty(ランク)) Then
                sql &= " left join 顧客年度別ランクマスター on 顧客マスター.顧客id = 顧客年度別ランクマスター.顧客id" & System.Environment.NewLine
            End If

            ' 営業担当者 is cast to integer for the join. A customer whose 営業担当者 is not all digits
            ' makes PostgreSQL raise a cast error for the whole query, instead of just leaving 氏名
            ' empty.
            sql &= " left join 社員マスター on cast(顧客マスター.営業担当者 as integer) = 社員マスター.社員id" & System.Environment.NewLine
            sql &= " left join 顧客担当者マスター on 顧客マスター.顧客id = 顧客担当者マスター.顧客id" & System.Environment.NewLine
            sql &= " left join 顧客請求先組合せマスター on 顧客請求先組合せマスター.顧客id = 顧客マスター.顧客id" & System.Environment.NewLine
            sql &= " left join 請求先マスター on 請求先マスター.請求先no = 顧客請求先組合せマスター.請求先no" & System.Environment.NewLine

            ' This join condition does not mention the customer. It brings in every 区分マスター row
            ' with 区分id 18, and the where clause then keeps only the row whose 区分コード equals the
            ' customer's 顧客区分.
            sql &= " left join 区分マスター on 区分マスター.区分id = 18" & System.Environment.NewLine

            ' where 1=1 is always true, so each optional filter below can start with " and"
            ' without tracking whether it is the first condition.
            sql &= String.Format(" where 1=1") & System.Environment.NewLine
            ' Because this test sits in the where clause and not in the join, a customer whose
            ' 顧客区分 is NULL, or matches no 区分コード under 区分id 18, is dropped. The left join therefore
            ' behaves like an inner join.
            sql &= " and 区分マスター.区分コード = cast(顧客マスター.顧客区分 as integer)" & System.Environment.NewLine

            If Not String.IsNullOrEmpty(得意先コード) Then
                ' Exact match on the escaped code; the two spaces before = are ignored by SQL.
                sql &= String.Format(" and 顧客マスター.得意先コード  = '{0}'", EscapeSqlText(得意先コード)) & System.Environment.NewLine
            End If

            If Not String.IsNullOrEmpty(営業担当者) Then
                sql &= String.Format(" and 顧客マスター.営業担当者  = '{0}'", EscapeSqlText(営業担当者)) & System.Environment.NewLine
            End If

            ' ランク '外' still joins the rank table and returns the 年度 column, but adds no rank or
            ' year filter. Each customer then comes back once per rank row it has, or once with
            ' NULL 年度 if it has none. Any other ランク filters on both 年度 and rank.
            If Not String.IsNullOrEmpty(ランク) Then
                '条件指定あり
                If ランク.Equals("外") Then
                    '「外」である場合は条件なし
                Else
                    ' 年度 is used only on this path. With ランク empty or '外', whatever value is
                    ' passed is ignored.
                    sql &= String.Format(" and 顧客年度別ランクマスター.年度 = {0}", 年度) & System.Environment.NewLine
                    sql &= String.Format(" and 顧客年度別ランクマスター.rank = '{0}'", EscapeSqlText(ランク)) & System.Environment.NewLine
                End If
            End If


            If Not String.IsNullOrEmpty(得意先名) Then
                ' A like pattern with % on both sides is a substring match. % and _ typed into the
                ' search text keep their wildcard meaning, because EscapeSqlText only doubles
                ' quotes.
                sql &= String.Format(" and 顧客マスター.会社名 like ('%{0}%')", EscapeSqlText(得意先名)) & System.Environment.NewLine
            End If


            If Not String.IsNullOrEmpty(読み仮名) Then
                sql &= String.Format(" and 顧客マスター.カイシャメイ like ('%{0}%')", EscapeSqlText(読み仮名)) & System.Environment.NewLine
            End If

            If Not String.IsNullOrEmpty(請求先名) Then
                sql &= String.Format(" and 請求先マスター.請求先名 like ('%{0}%')", EscapeSqlText(請求先名)) & System.Environment.NewLine
            End If

            ' 取引区分 '0' also matches customers whose 取引区分 is NULL; the parentheses stop that or
            ' from breaking out of the and chain. '1' matches exactly, and any other non-empty
            ' value adds no condition.
            If Not String.IsNullOrEmpty(取引区分) Then
                If 取引区分.Equals("0") Then
                    sql &= String.Format(" and (顧客マスター.取引区分 = '{0}'", 取引区分) & System.Environment.NewLine
                    sql &= String.Format(" or 顧客マスター.取引区分 is null)") & System.Environment.NewLine
                ElseIf 取引区分.Equals("1") Then
                    sql &= String.Format(" and 顧客マスター.取引区分 = '{0}'", 取引区分) & System.Environment.NewLine
                End If
            End If

            ' -1 means every 顧客区分. Any other number, including 0, filters on it, written as quoted
            ' text such as '3'.
            If 顧客区分 <> -1 Then
                sql &= String.Format(" and 顧客マスター.顧客区分 = '{0}'", 顧客区分) & System.Environment.NewLine
            End If

            ' Ordering by 顧客id and then 担当者id keeps each customer's rows together. With a ランク
            ' given, the newest 年度 comes first within each contact.
            sql &= " order by" & System.Environment.NewLine
            sql &= " 顧客マスター.顧客id" & System.Environment.NewLine
            sql &= " ,顧客担当者マスター.担当者id" & System.Environment.NewLine
            If (Not String.IsNullOrEmpty(ランク)) Then
                sql &= " ,顧客年度別ランクマスター.年度 DESC" & System.Environment.NewLine
            End If

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function
        ''' <summary>
        ''' Appends " where " when the text contains no lower-case "where", and " and " otherwise,
        ''' so the next condition can follow directly. For "select * from t" the result is "select *
        ''' from t where ". IndexOf is case-sensitive, so only the lower-case word is detected.
        ''' </summary>
        Private Function checkSQLData(ByVal sql As String) As String
            If (sql.IndexOf("where") = -1) Then
                'whereがない場合
                sql &= " where "
            Else
                sql &= " and "
            End If
            Return sql
        End Function

        '--------------------------------------------------
        '機能:SQLの文字列リテラル用に単一引用符をエスケープする
        ' 引数:
        '   in value:文字列
        '戻り値:
        '   エスケープ後の文字列
        '--------------------------------------------------
        Private Shared Function EscapeSqlText(ByVal value As String) As String
            ' Nothing is passed through unchanged. The callers put it into String.Format, which
            ' prints it as empty text, so the SQL ends up with ''.
            If value Is Nothing Then
                Return Nothing
            End If
            ' Doubling each single quote is how a quote is written inside a standard SQL string
            ' literal: it's becomes it''s, and PostgreSQL stores it's. The callers add the
            ' surrounding quotes themselves.
            Return value.Replace("'", "''")
        End Function

        '--------------------------------------------------
        '機能:顧客マスターデータが存在するかチェックする
        ' 引数:
        '   in 得意先コード:得意先コード
        '戻り値:
        '   true:存在する
        '   false:存在しない
        '--------------------------------------------------
        Public Function check顧客マスターFor得意先コード(ByVal 得意先コード As String) As Boolean

            Dim sql As String = String.Empty
            sql &= "Select 得意先コード"
            sql &= " From 顧客マスター"
            ' The code is escaped and quoted, so codes with leading zeros such as '007' are
            ' matched exactly as text.
            sql = String.Format("{0} where ""得意先コード"" = '{1}'", sql, EscapeSqlText(得意先コード))

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            'dtの行数を取得し0より大きいならデータは存在する
            Dim result As Boolean = False
            ' Any number of matches, including duplicates of the same code, gives True; only an
            ' empty result gives False.
            If dt.Rows.Count > 0 Then
                result = True
            Else
                result = False
            End If

            check顧客マスターFor得意先コード = result

        End Function

        '--------------------------------------------------
        '機能:顧客マスターデータを追加する
        ' 引数:
        '   in 内容
        '戻り値:
        '   True:追加成功
        '--------------------------------------------------
        Public Function Insert顧客マスター(
            ByVal 得意先コード As String,
            ByVal 会社名 As String,
            ByVal カイシャメイ As String,
            ByVal 国名 As String,
            ByVal 郵便番号 As String,
            ByVal 備考 As String,
            ByVal 住所1 As String,
            ByVal 住所2 As String,
            ByVal デフォルト見積内容 As String,
            ByVal デフォルト品名 As String,
            ByVal 取引区分 As Integer,
            ByVal 営業担当者 As String,
            ByVal 顧客区分 As String,
            ByVal 会社名アルファベット As String,
            ByVal お客様用パスワード As String) As Boolean

            ' Builds a 16-column insert whose 顧客ID is produced inside this method. Only the other
            ' fifteen values come from the arguments.
            Insert顧客マスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Insert INTO 顧客マスター" & System.Environment.NewLine
                sql &= "( 顧客ID, 得意先コード, 会社名,  カイシャメイ, 国名, 郵便番号, 備考," & System.Environment.NewLine
                sql &= " 住所1, 住所2, デフォルト見積内容, デフォルト品名, 取引区分," & System.Environment.NewLine
                sql &= " 顧客区分, 会社名アルファベット, お客様用パスワード, 営業担当者)" & System.Environment.NewLine
                sql &= " VALUES(" & System.Environment.NewLine
                ' 顧客ID is the current MAX(顧客ID) plus one, read by a separate query while this
                ' statement is being built. With an empty table MAX maps to 0 and the first
                ' customer gets 1; with a highest id of 41 the new row gets 42.
                sql &= String.Format("{0}, ", Select顧客マスターForMAX顧客ID() + 1) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(得意先コード)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(会社名)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(カイシャメイ)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(国名)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(郵便番号)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(備考)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(住所1)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(住所2)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(デフォルト見積内容)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(デフォルト品名)) & System.Environment.NewLine
                ' 取引区分 is an Integer here but is quoted, for example '1'. Update顧客マスター takes it as
                ' a String; both reach PostgreSQL as quoted literals.
                sql &= String.Format("'{0}', ", 取引区分) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(顧客区分)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(会社名アルファベット)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(お客様用パスワード)) & System.Environment.NewLine
                ' 営業担当者 goes last in VALUES, matching its last place in the column list, although
                ' it is the twelfth parameter.
                sql &= String.Format("'{0}')", EscapeSqlText(営業担当者))

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Insert顧客マスター = True
                Else
                    Throw New ApplicationException("顧客マスター Insert 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:顧客マスターデータの顧客ID最大値を取得する
        ' 引数:
        '   なし
        '戻り値:
        '   顧客IDの最大値（データなしは0）
        '--------------------------------------------------
        Public Function Select顧客マスターForMAX顧客ID() As Integer

            Dim sql As String = String.Empty
            ' MAX over an empty table returns one NULL row, which is mapped to 0 below, so adding
            ' one gives 1 for the first customer.
            sql &= "Select MAX(顧客ID) From 顧客マスター"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim rc As DataRowCollection = dt.Rows
            Dim dr As DataRow = rc(0)

            Dim retInt As Integer = 0
            If IsDBNull(dr.ItemArray(0)) Then
                retInt = 0
            Else
                ' The value is read through its text form. A 顧客ID above Integer.MaxValue would
                ' make Integer.Parse throw OverflowException.
                retInt = Integer.Parse(dr.ItemArray(0).ToString)
            End If

            Return retInt

        End Function


        '--------------------------------------------------
        '機能:顧客マスターデータを顧客idをもとに取得する
        ' 引数:
        '   in 顧客id:顧客id
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select顧客マスターFor顧客id(ByVal 顧客id As String) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 顧客マスター"
            sql &= " where ""顧客id"" = "
            ' The String argument is escaped and quoted, and PostgreSQL converts the literal to
            ' the column's type for the comparison.
            sql = String.Format("{0}'{1}'", sql, EscapeSqlText(顧客id))

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:顧客マスターデータを得意先コードをもとに取得する
        ' 引数:
        '   in 得意先コード:得意先コード
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select顧客マスターFor得意先コード(ByVal 得意先コード As String) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 顧客マスター"
            sql &= " where ""得意先コード"" = "
            ' An exact, case-sensitive match on the quoted code. If several customers share a
            ' code, all of them are returned.
            sql = String.Format("{0}'{1}'", sql, EscapeSqlText(得意先コード))

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:顧客マスターデータを更新する
        ' 引数:
        '   in 内容
        '戻り値:
        '   True:更新成功
        '--------------------------------------------------
        Public Function Update顧客マスター( _
                    ByVal 顧客ID As Integer, _
                    ByVal 会社名 As String, _
                    ByVal カイシャメイ As String, _
                    ByVal 国名 As String, _
                    ByVal 郵便番号 As String, _
                    ByVal 備考 As String, _
                    ByVal 住所1 As String, _
                    ByVal 住所2 As String, _
                    ByVal デフォルト見積内容 As String, _
                    ByVal デフォルト品名 As String, _
                    ByVal 取引区分 As String, _
                    ByVal 得意先コード As String, _
                    ByVal 営業担当者 As String, _
                    ByVal 顧客区分 As String, _
                    ByVal 会社名アルファベット As String, _
                    ByVal お客様用パスワード As String) As Boolean

            ' Rewrites every listed column, 得意先コード included, for the row with this 顧客id; the id
            ' itself is the key and is never changed. Exactly one matching row is required,
            ' otherwise ApplicationException.
            Update顧客マスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Update 顧客マスター" & System.Environment.NewLine
                sql &= " set" & System.Environment.NewLine
                sql &= String.Format("""会社名""='{0}', ", EscapeSqlText(会社名)) & System.Environment.NewLine
                sql &= String.Format("""カイシャメイ""='{0}', ", EscapeSqlText(カイシャメイ)) & System.Environment.NewLine
                sql &= String.Format("""国名""='{0}', ", EscapeSqlText(国名)) & System.Environment.NewLine
                sql &= String.Format("""住所1""='{0}', ", EscapeSqlText(住所1)) & System.Environment.NewLine
                sql &= String.Format("""住所2""='{0}', ", EscapeSqlText(住所2)) & System.Environment.NewLine
                sql &= String.Format("""郵便番号""='{0}', ", EscapeSqlText(郵便番号)) & System.Environment.NewLine
                sql &= String.Format("""デフォルト見積内容""='{0}', ", EscapeSqlText(デフォルト見積内容)) & System.Environment.NewLine
                sql &= String.Format("""デフォルト品名""='{0}', ", EscapeSqlText(デフォルト品名)) & System.Environment.NewLine
                sql &= String.Format("""備考""='{0}', ", EscapeSqlText(備考)) & System.Environment.NewLine
                sql &= String.Format("""取引区分""='{0}', ", EscapeSqlText(取引区分)) & System.Environment.NewLine
                sql &= String.Format("""得意先コード""='{0}', ", EscapeSqlText(得意先コード)) & System.Environment.NewLine
                sql &= String.Format("""顧客区分""='{0}', ", EscapeSqlText(顧客区分)) & System.Environment.NewLine
                ' These two fragments end in a comma without a space. The newline that follows
                ' still separates the assignments.
                sql &= String.Format("""会社名アルファベット""='{0}',", EscapeSqlText(会社名アルファベット)) & System.Environment.NewLine
                sql &= String.Format("""お客様用パスワード""='{0}',", EscapeSqlText(お客様用パスワード)) & System.Environment.NewLine
                sql &= String.Format("""営業担当者""='{0}'", EscapeSqlText(営業担当者)) & System.Environment.NewLine
                ' 顧客ID is quoted and cast by PostgreSQL; the trailing newline has no effect on the
                ' statement.
                sql &= String.Format(" where ""顧客id""='{0}'", 顧客ID) & System.Environment.NewLine

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Update顧客マスター = True
                Else
                    Throw New ApplicationException("顧客マスター Update 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:顧客マスターデータを削除する
        ' 引数:
        '   in 顧客ID:顧客ID
        '   in 得意先コード:得意先コード
        '戻り値:
        '   True:削除成功
        '--------------------------------------------------
        Public Function Delete顧客マスター(ByVal 顧客ID As Integer, ByVal 得意先コード As String) As Boolean

            Delete顧客マスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 顧客マスター"
                ' Both the id and the code must match. A 得意先コード that has changed since it was read
                ' makes the delete hit no row, and the method throws.
                sql &= String.Format(" where ""顧客id""={0}", 顧客ID)
                sql &= String.Format(" and ""得意先コード""='{0}'", EscapeSqlText(得意先コード))

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Delete顧客マスター = True
                Else
                    Throw New ApplicationException("顧客マスター Delete 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能: 顧客担当者マスター	を追加する
        ' 引数:
        '   in 内容
        '戻り値:
        '   True:追加成功
        '--------------------------------------------------
        Public Function Insert顧客担当者マスター( _
            ByVal 担当者ID As Integer, _
            ByVal 顧客ID As Integer, _
            ByVal 部署名 As String, _
            ByVal 氏名 As String, _
            ByVal 電話番号 As String, _
            ByVal FAX番号 As String, _
            ByVal 電子メールアドレス As String, _
            ByVal ユーザーid As Nullable(Of Integer), _
            ByVal お客様用パスワード As String) As Boolean

            ' Adds one contact row. The caller supplies 担当者ID; Select顧客担当者マスターForMAX担当者IDWith顧客ID
            ' returns the highest existing id for one customer.
            Insert顧客担当者マスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Insert INTO 顧客担当者マスター"
                ' FAX番号 is unquoted here, so PostgreSQL folds it to fax番号, the same name the
                ' contact readers at the end of the class use.
                sql &= "( 担当者ID, 顧客ID, 部署名, 氏名, 電話番号, FAX番号, 電子メールアドレス, ユーザーid, お客様用パスワード)"
                sql &= " VALUES("
                sql &= String.Format("{0}, ", 担当者ID)
                sql &= String.Format("{0}, ", 顧客ID)
                sql &= String.Format("'{0}', ", EscapeSqlText(部署名))
                sql &= String.Format("'{0}', ", EscapeSqlText(氏名))
                sql &= String.Format("'{0}', ", EscapeSqlText(電話番号))
                sql &= String.Format("'{0}', ", EscapeSqlText(FAX番号))
                sql &= String.Format("'{0}',", EscapeSqlText(電子メールアドレス))
                ' A missing ユーザーid becomes NULL. The fragments around it omit the space after the
                ' comma, which SQL does not need.
                If ユーザーid.HasValue Then
                    sql &= String.Format("{0},", ユーザーid)
                Else
                    sql &= String.Format("{0},", "NULL")
                End If
                sql &= String.Format("'{0}')", EscapeSqlText(お客様用パスワード))

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Insert顧客担当者マスター = True
                Else
                    Throw New ApplicationException("顧客担当者マスター Insert 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:顧客担当者マスターデータの担当者IDの最大値を顧客idをキーに取得する
        ' 引数:
        '   in 顧客ID
        '戻り値:
        '   担当者IDの最大値（データなしは0）
        '--------------------------------------------------
        Public Function Select顧客担当者マスターForMAX担当者IDWith顧客ID(ByVal 顧客ID As Integer) As Integer

            Dim sql As String = String.Empty
            ' The maximum is taken over one customer's contacts only, so it says nothing about ids
            ' used by other customers.
            sql &= "Select MAX(担当者ID) From 顧客担当者マスター"
            sql &= " where ""顧客id""="
            sql &= String.Format("{0}", 顧客ID)

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim rc As DataRowCollection = dt.Rows
            Dim dr As DataRow = rc(0)
            Dim Ret As Integer = 0
            ' Comparing the value with DBNull.Value by reference works because DBNull has a single
            ' instance; it is the same test IsDBNull makes elsewhere. A customer without contacts
            ' gives NULL and therefore 0.
            If (Not dr.ItemArray(0) Is DBNull.Value) Then
                Ret = Integer.Parse(dr.ItemArray(0).ToString)
            Else
                Ret = 0
            End If

            Return Ret

        End Function

        '--------------------------------------------------
        '機能:顧客担当者マスターデータをユーザーIdを元に取得する
        ' 引数:
        '   in ユーザーId
        '   in 顧客id:除外する顧客id
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select顧客担当者マスターForユーザーId(ByVal ユーザーid As Integer, ByVal 顧客id As String) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select ユーザーid, 顧客id, 担当者id"
            sql &= " From 顧客担当者マスター"
            ' ユーザーid is an Integer, so ToString yields plain digits. A 顧客id that is Nothing or
            ' empty drops the exclusion below and returns every contact with this user id.
            sql &= " where ""ユーザーid"" = " & ユーザーid.ToString
            If Not String.IsNullOrEmpty(顧客id) Then
                ' != leaves out the given customer, so the rows that remain are other customers'
                ' contacts that share the same ユーザーid. An empty result means the id is not used
                ' anywhere else.
                sql &= " and ""顧客id"" != '" & EscapeSqlText(顧客id) & "'"
            End If
            sql &= " ORDER BY ""ユーザーid"""

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:顧客担当者マスターデータを顧客IDをもとに取得する
        ' 引数:
        '   in 顧客ID
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select顧客担当者マスターFor顧客ID(ByVal 顧客ID As Integer) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select 担当者ID, 部署名, 氏名, 電話番号, FAX番号, 電子メールアドレス, ユーザーid, お客様用パスワード"
            sql &= " From 顧客担当者マスター"
            sql &= " where ""顧客id"" = "
            sql = String.Format("{0}{1}", sql, 顧客ID)
            ' Sorting by 担当者id returns the contacts in id order; the quoted name is all lower
            ' case, so it matches the unquoted 担当者ID in the select list.
            sql &= " ORDER BY ""担当者id"""

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:顧客担当者マスターデータを削除する
        ' 引数:
        '   in 顧客ID
        '戻り値:
        '   True:削除成功
        '--------------------------------------------------
        Public Function Delete顧客担当者マスター(ByVal 顧客ID As Integer) As Boolean

            ' Removes all contacts of the customer in one statement. The row count is not checked,
            ' so a customer without contacts still returns True.
            Delete顧客担当者マスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 顧客担当者マスター"
                sql &= String.Format(" where ""顧客id""={0}", 顧客ID)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                '複数件Deleteされる可能性があるので「ret=1」の条件は外す。
                Delete顧客担当者マスター = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:請求先マスターデータを更新する
        ' 引数:
        '   in 内容
        '戻り値:
        '   True:更新成功
        '--------------------------------------------------
        Public Function Update請求先マスター( _
                ByVal 請求先NO As Integer, _
                ByVal 請求先名 As String, _
                ByVal セイキュウサキメイ As String, _
                ByVal 国名 As String, _
                ByVal 郵便番号 As String, _
                ByVal 住所1 As String, _
                ByVal 住所2 As String, _
                ByVal 電話番号 As String, _
                ByVal FAX番号 As String, _
                ByVal 電子メールアドレス As String, _
                ByVal 営業担当者 As Integer, _
                ByVal 税率 As Nullable(Of Integer), _
                ByVal 端数処理 As Integer, _
                ByVal 敬称 As Integer, _
                ByVal 締日1 As String, _
                ByVal 締日2 As String, _
                ByVal 課税方法 As Integer, _
                ByVal 回収種別 As String, _
                ByVal 回収予定月数 As Integer, _
                ByVal 回収予定日数 As Integer, _
                ByVal 専用伝票 As String, _
                ByVal 備考 As String, _
                ByVal 所属部署 As String, _
                ByVal 担当者名 As String) As Boolean

            ' Overwrites every listed column of one 請求先 row, with 税率 written as NULL when it has
            ' no value.
            Update請求先マスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Update 請求先マスター"
                sql &= " set "
                sql &= String.Format("""請求先名""='{0}', ", EscapeSqlText(請求先名))
                sql &= String.Format("""セイキュウサキメイ""='{0}', ", EscapeSqlText(セイキュウサキメイ))
                sql &= String.Format("""国名""='{0}', ", EscapeSqlText(国名))
                sql &= String.Format("""郵便番号""='{0}', ", EscapeSqlText(郵便番号))
                sql &= String.Format("""住所1""='{0}', ", EscapeSqlText(住所1))
                sql &= String.Format("""住所2""='{0}', ", EscapeSqlText(住所2))
                sql &= String.Format("""電話番号""='{0}', ", EscapeSqlText(電話番号))
                sql &= String.Format("""FAX番号""='{0}', ", EscapeSqlText(FAX番号))
                sql &= String.Format("""電子メールアドレス""='{0}', ", EscapeSqlText(電子メールアドレス))
                ' 営業担当者 is an Integer written quoted here, while Insert請求先マスター writes it bare;
                ' PostgreSQL casts both.
                sql &= String.Format("""営業担当者""='{0}', ", 営業担当者)
                If 税率.HasValue Then
                    sql &= String.Format("""税率""={0}, ", 税率)
                Else
                    sql &= String.Format("""税率""={0}, ", "Null")
                End If


                sql &= String.Format("""端数処理""={0}, ", 端数処理)
                sql &= String.Format("""敬称""={0}, ", 敬称)
                sql &= String.Format("""締日1""='{0}', ", EscapeSqlText(締日1))
                sql &= String.Format("""締日2""='{0}', ", EscapeSqlText(締日2))
                sql &= String.Format("""課税方法""={0}, ", 課税方法)
                sql &= String.Format("""回収種別""='{0}', ", EscapeSqlText(回収種別))
                sql &= String.Format("""回収予定月数""={0}, ", 回収予定月数)
                sql &= String.Format("""回収予定日数""={0}, ", 回収予定日数)
                sql &= String.Format("""専用伝票""='{0}', ", EscapeSqlText(専用伝票))
                sql &= String.Format("""備考""='{0}', ", EscapeSqlText(備考))
                sql &= String.Format("""所属部署""='{0}', ", EscapeSqlText(所属部署))
                ' The parameter 担当者名 is written to the column 担当者. This is the last assignment and
                ' has no trailing comma.
                sql &= String.Format("""担当者""='{0}'", EscapeSqlText(担当者名))
                sql &= String.Format(" where ""請求先no""={0}", 請求先NO)

                Dim da As New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                ' True is set as soon as the statement runs without an exception, whatever the row
                ' count, so a 請求先NO that matches nothing also returns True.
                Update請求先マスター = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:請求先マスターデータを追加する
        ' 引数:
        '   in 内容
        '戻り値:
        '   True:追加成功
        '--------------------------------------------------
        Public Function Insert請求先マスター( _
            ByVal 請求先NO As Integer, _
            ByVal 請求先名 As String, _
            ByVal セイキュウサキメイ As String, _
            ByVal 国名 As String, _
            ByVal 郵便番号 As String, _
            ByVal 住所1 As String, _
            ByVal 住所2 As String, _
            ByVal 電話番号 As String, _
            ByVal FAX番号 As String, _
            ByVal 電子メールアドレス As String, _
            ByVal 営業担当者 As Integer, _
            ByVal 税率 As Nullable(Of Integer), _
            ByVal 端数処理 As Integer, _
            ByVal 敬称 As Integer, _
            ByVal 締日1 As String, _
            ByVal 締日2 As String, _
            ByVal 課税方法 As Integer, _
            ByVal 回収種別 As String, _
            ByVal 回収予定月数 As Integer, _
            ByVal 回収予定日数 As Integer, _
            ByVal 専用伝票 As String, _
            ByVal 備考 As String, _
            ByVal 所属部署 As String, _
            ByVal 担当者名 As String) As Boolean

            Insert請求先マスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Insert INTO 請求先マスター" & System.Environment.NewLine
                ' "FAX番号" is quoted here and in Update請求先マスター, so this table's column keeps its
                ' upper-case letters. An unquoted FAX番号 would be folded to fax番号.
                sql &= "( 請求先no, 請求先名, セイキュウサキメイ, 国名, 郵便番号, 住所1, 住所2, 電話番号, ""FAX番号"","
                sql &= " 電子メールアドレス, 営業担当者, 税率, 端数処理, 敬称, 締日1, 締日2, 課税方法, 回収種別, 回収予定月数,"
                sql &= " 回収予定日数, 専用伝票, 備考, 所属部署, 担当者)" & System.Environment.NewLine
                sql &= " VALUES(" & System.Environment.NewLine
                ' The caller supplies 請求先NO. Select請求先マスターForMAX請求先noWith請求先no draws one from the
                ' 請求先no sequence.
                sql &= String.Format("{0}, ", 請求先NO) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(請求先名)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(セイキュウサキメイ)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(国名)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(郵便番号)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(住所1)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(住所2)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(電話番号)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(FAX番号)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(電子メールアドレス)) & System.Environment.NewLine
                sql &= String.Format("{0}, ", 営業担当者) & System.Environment.NewLine
                If 税率.HasValue Then
                    sql &= String.Format("{0}, ", 税率) & System.Environment.NewLine
                Else
                    ' A 税率 with no value is stored as NULL. The newline after each value only
                    ' affects how the statement looks.
                    sql &= String.Format("{0}, ", "Null") & System.Environment.NewLine
                End If
                sql &= String.Format("{0}, ", 端数処理) & System.Environment.NewLine
                sql &= String.Format("{0}, ", 敬称) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(締日1)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(締日2)) & System.Environment.NewLine
                sql &= String.Format("{0}, ", 課税方法) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(回収種別)) & System.Environment.NewLine
                sql &= String.Format("{0}, ", 回収予定月数) & System.Environment.NewLine
                sql &= String.Format("{0}, ", 回収予定日数) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(専用伝票)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(備考)) & System.Environment.NewLine
                sql &= String.Format("'{0}', ", EscapeSqlText(所属部署)) & System.Environment.NewLine
                sql &= String.Format("'{0}')", EscapeSqlText(担当者名)) & System.Environment.NewLine

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Insert請求先マスター = True
                Else
                    Throw New ApplicationException("請求先マスター Insert 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:請求先マスターデータを請求先noをもとに取得する
        ' 引数:
        '   in 請求先no:請求先no
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select請求先マスターForMAX請求先no(ByVal 請求先no As Integer) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 請求先マスター"
            sql &= " where ""請求先no"" = "
            ' No MAX is taken here: this returns the rows whose 請求先no equals the argument, the
            ' same result as Select請求先マスターFor請求先no.
            sql = String.Format("{0}{1}", sql, 請求先no)

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:請求先マスターデータの請求先noの次の値を取得する
        ' 引数:
        '   なし
        '戻り値:
        '   請求先noの次の値
        '--------------------------------------------------
        Public Function Select請求先マスターForMAX請求先noWith請求先no() As Integer

            Dim sql As String = String.Empty
            ' Returns the next value of the sequence, not the current maximum. As with every
            ' nextVal, the number is used up even if no 請求先 row is ever inserted with it.
            sql &= "Select nextVal('請求先マスター_請求先no_seq')"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim rc As DataRowCollection = dt.Rows
            Dim dr As DataRow = rc(0)

            Dim Ret As Integer = 0
            If Not dr.ItemArray(0) Is DBNull.Value Then
                Ret = Integer.Parse(dr.ItemArray(0).ToString)
            Else
                Ret = 0
            End If
            Return Ret

        End Function

        '--------------------------------------------------
        '機能:請求先マスターデータを削除する
        ' 引数:
        '   in 請求先NO
        '戻り値:
        '   True:削除成功
        '--------------------------------------------------
        Public Function Delete請求先マスター(ByVal 請求先NO As Integer) As Boolean

            ' Deletes by 請求先NO without checking the count, so an unknown number still returns
            ' True. Links in 顧客請求先組合せマスター are not touched by this statement.
            Delete請求先マスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 請求先マスター"
                sql &= String.Format(" where ""請求先no""={0}", 請求先NO)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                '複数件Deleteされる可能性があるので「ret=1」の条件は外す。
                Delete請求先マスター = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:顧客ランクマスターデータのランクIDの最大値を取得する
        ' 引数:
        '   なし
        '戻り値:
        '   ランクIDの最大値（データなしは0）
        '--------------------------------------------------
        Public Function Select顧客ランクマスターForランクidMax() As Integer

            Dim sql As String = String.Empty
            ' MAX over an empty table gives NULL, which is mapped to 0 below; Insert顧客ランクマスター adds
            ' one to this value.
            sql &= "SELECT MAX(ランクid) FROM 顧客ランクマスター"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim rc As DataRowCollection = dt.Rows
            Dim dr As DataRow = rc(0)

            Dim Ret As Integer = 0
            If Not dr.ItemArray(0) Is DBNull.Value Then
                Ret = Integer.Parse(dr.ItemArray(0).ToString)
            Else
                Ret = 0
            End If

            Return Ret

        End Function

        '--------------------------------------------------
        '機能: 顧客ランクマスター	を追加する
        ' 引数:
        '   in 内容
        '戻り値:
        '   True:追加成功
        '--------------------------------------------------
        Public Function Insert顧客ランクマスター( _
            ByVal 顧客ID As Integer, _
            ByVal チャージID As Integer, _
            ByVal ランク As String, _
            ByVal 営業担当者ID As Integer) As Boolean

            Insert顧客ランクマスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Insert INTO 顧客ランクマスター"
                sql &= "( ランクID, 顧客ID, チャージID, ランク, 営業担当者ID)"
                sql &= " VALUES("
                ' ランクID is MAX plus one, read by a separate query while the statement is built.
                ' With a highest id of 9 the new row gets 10; with an empty table it gets 1.
                sql &= String.Format("{0}, ", Select顧客ランクマスターForランクidMax() + 1)
                sql &= String.Format("{0}, ", 顧客ID)
                sql &= String.Format("{0}, ", チャージID)
                ' Only ランク is text; the three ids are Integers and go in bare.
                sql &= String.Format("'{0}', ", EscapeSqlText(ランク))
                sql &= String.Format("{0})", 営業担当者ID)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Insert顧客ランクマスター = True
                Else
                    Throw New ApplicationException("顧客担当者マスター Insert 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function


        '--------------------------------------------------
        '機能:請求先マスターデータを全件取得する
        ' 引数:
        '   なし
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select請求先マスター() As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 請求先マスター"
            ' Every 請求先 row, ordered by number. The quoted name has no upper-case letters, so it
            ' matches the column that the unquoted form also reaches.
            sql &= " ORDER BY ""請求先no"""

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:請求先マスターデータを請求先noをもとに取得する
        ' 引数:
        '   in 請求先no:
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select請求先マスターFor請求先no(ByVal 請求先no As Integer) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 請求先マスター"
            ' Written unquoted here and quoted elsewhere. The name has no upper-case letters, so
            ' both forms refer to the same column.
            sql &= " where 請求先no ="
            sql = String.Format("{0}{1}", sql, 請求先no)

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:請求先マスターデータを顧客をもとに取得する
        ' 引数:
        '   in 顧客ID:
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select請求先マスターFor顧客ID(ByVal 顧客ID As Integer) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select 請求先マスター.*"
            ' The comma join combined with the first where condition links through 顧客請求先組合せマスター.
            ' The result has one row per 請求先 linked to the customer, or is empty when none is
            ' linked.
            sql &= " From 請求先マスター, 顧客請求先組合せマスター"
            sql &= " where 請求先マスター.請求先no = 顧客請求先組合せマスター.請求先no"
            sql &= " and 顧客請求先組合せマスター.顧客id = "
            sql = String.Format("{0}{1}", sql, 顧客ID)
            sql &= " ORDER BY ""請求先no"""

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:請求書管理テーブルデータを伝票番号群を元に取得する
        ' 引数:
        '   in 伝票番号群:伝票番号群
        '戻り値:
        '   請求書管理テーブルデータ群
        '--------------------------------------------------
        Public Function Select請求書管理テーブルFor請求書番号(ByVal 伝票番号郡() As Integer) As DataRowCollection

            ' Returns the distinct invoice numbers, still marked valid, that contain any of the
            ' given slips. The where clause comes from Create伝票番号郡ForWhere, so at least one slip
            ' number is needed, or the in list is left empty.
            Dim sql As String = String.Empty
            sql &= "Select DISTINCT 請求書番号" & System.Environment.NewLine
            sql &= " From 請求書管理テーブル" & System.Environment.NewLine
            sql &= Create伝票番号郡ForWhere(伝票番号郡) & System.Environment.NewLine
            ' Rows that an Update請求書管理テーブルSet有効フラグOFF method has set to '0' are skipped, so only
            ' invoices still in force are listed.
            sql &= " and ""有効フラグ""='1'" & System.Environment.NewLine
            sql &= " ORDER BY ""請求書番号""" & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Return dt.Rows

        End Function

        '--------------------------------------------------
        '機能:伝票番号群からwhere句を作成する
        ' 引数:
        '   in 伝票番号群:伝票番号群
        '戻り値:
        '   where句
        '--------------------------------------------------
        Public Function Create伝票番号郡ForWhere(ByVal 伝票番号郡() As Integer) As String

            ' Builds an in list from the slip numbers. For {5, 12}, each loop pass adds a space,
            ' the number and a comma, giving ' where "伝票番号"in( 5, 12,'; the trailing comma is then
            ' trimmed and the parenthesis closed: ' where "伝票番号"in( 5, 12)'.
            Create伝票番号郡ForWhere = String.Empty

            Create伝票番号郡ForWhere &= " where ""伝票番号""in("

            Dim tmp As String
            ' tmp is a String, so For Each converts each Integer through it. The numbers need no
            ' escaping.
            For Each tmp In 伝票番号郡
                Create伝票番号郡ForWhere = String.Format("{0} {1},", Create伝票番号郡ForWhere, tmp)
            Next

            '余分な,を削除
            Create伝票番号郡ForWhere = Create伝票番号郡ForWhere.TrimEnd(","c)
            ' Closes the list after the final comma has been trimmed. With an empty array the
            ' result is ' where "伝票番号"in()'.
            Create伝票番号郡ForWhere &= ")"
        End Function

        '--------------------------------------------------
        '機能:請求書番号群からwhere句を作成する
        ' 引数:
        '   in 請求書番号郡
        '戻り値:
        '   where句
        '--------------------------------------------------
        Public Function Create請求書番号郡ForWhere(ByVal 請求書番号郡() As Integer) As String

            ' Same construction as Create伝票番号郡ForWhere, but on the 請求書番号 column: {40, 41} gives '
            ' where "請求書番号"in( 40, 41)'.
            Create請求書番号郡ForWhere = String.Empty

            Create請求書番号郡ForWhere &= " where ""請求書番号""in("

            Dim tmp As String
            For Each tmp In 請求書番号郡
                Create請求書番号郡ForWhere = String.Format("{0} {1},", Create請求書番号郡ForWhere, tmp)
            Next

            '余分な,を削除
            Create請求書番号郡ForWhere = Create請求書番号郡ForWhere.TrimEnd(","c)
            Create請求書番号郡ForWhere &= ")"
        End Function

        '--------------------------------------------------
        '機能:請求書管理テーブルデータの伝票番号を請求書番号を元に取得する
        ' 引数:
        '   in 請求書番号:請求書番号
        '戻り値:
        '   伝票番号群
        '--------------------------------------------------
        Public Function select請求書管理テーブルGet伝票番号For請求書番号(ByVal 請求書番号 As String) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select" & System.Environment.NewLine
            sql &= " 伝票番号 " & System.Environment.NewLine
            sql &= "From" & System.Environment.NewLine
            sql &= " 請求書管理テーブル" & System.Environment.NewLine
            ' Returns every slip number on the invoice, valid or not, because 有効フラグ is not tested.
            ' 請求書番号 arrives as a String and is compared as a quoted literal.
            sql &= String.Format("where ""請求書番号""='{0}'", EscapeSqlText(請求書番号)) & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim rc As DataRowCollection = dt.Rows

            Return rc

        End Function

        '--------------------------------------------------
        '機能:請求書管理テーブルの有効フラグを無効にする
        ' 引数:
        '   in 請求書番号:請求書番号
        '戻り値:
        '   True:更新成功
        '--------------------------------------------------
        Public Function Update請求書管理テーブルSet有効フラグOFFFor請求書番号(ByVal 請求書番号 As String) As Boolean

            ' Marks every row of the invoice as invalid instead of deleting it, so the rows stay
            ' in the table with 有効フラグ '0'. Any row count, zero included, returns True.
            Update請求書管理テーブルSet有効フラグOFFFor請求書番号 = False

            Try

                Dim sql As String = String.Empty

                sql &= "Update 請求書管理テーブル" & System.Environment.NewLine
                sql &= " set "
                ' The flag is written as the text literal '0', the same form that
                ' Select請求書管理テーブルFor請求書番号 compares against '1'.
                sql &= String.Format("""有効フラグ""='{0}' ", "0") & System.Environment.NewLine
                sql &= String.Format("where ""請求書番号""='{0}'", EscapeSqlText(請求書番号)) & System.Environment.NewLine

                Dim da As New NpgsqlCommand(sql, Me._con)
                '複数件Deleteされる可能性があるので「ret=1」の条件は外す。
                Dim ret As Integer = da.ExecuteNonQuery
                Update請求書管理テーブルSet有効フラグOFFFor請求書番号 = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:請求書管理テーブルの有効フラグを無効にする
        ' 引数:
        '   in 伝票番号郡:伝票番号郡
        '戻り値:
        '   True:更新成功
        '--------------------------------------------------
        Public Function Update請求書管理テーブルSet有効フラグOFFFor伝票番号郡(ByVal 伝票番号郡() As Integer) As Boolean

            ' Invalidates every invoice row that covers any of the given slips, which can span
            ' several invoices. The where clause comes from Create伝票番号郡ForWhere and needs a
            ' non-empty array just as the select does.
            Update請求書管理テーブルSet有効フラグOFFFor伝票番号郡 = False

            Try

                Dim sql As String = String.Empty
                sql &= "Update 請求書管理テーブル" & System.Environment.NewLine
                sql &= " set "
                ' The fragment ends with a space, so the ' where' that Create伝票番号郡ForWhere starts
                ' with joins it correctly.
                sql &= String.Format("""有効フラグ""='{0}' ", "0")
                sql &= Create伝票番号郡ForWhere(伝票番号郡)

                Dim da As New NpgsqlCommand(sql, Me._con)

                '複数件Deleteされる可能性があるので「ret=1」の条件は外す。
                Dim ret As Integer = da.ExecuteNonQuery

                Update請求書管理テーブルSet有効フラグOFFFor伝票番号郡 = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:請求書管理テーブルデータの請求書番号の次の値を取得する
        ' 引数:
        '   なし
        '戻り値:
        '   請求書番号の次の値
        '--------------------------------------------------
        Public Function Select請求書管理テーブルMax請求書番号() As Integer

            Dim sql As String = String.Empty
            ' Despite the Max in the method name, this advances the sequence and returns the new
            ' value, consuming it whether or not rows are inserted.
            sql &= "Select nextVal('請求書管理テーブル_請求書番号_seq')"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim rc As DataRowCollection = dt.Rows

            Select請求書管理テーブルMax請求書番号 = 0
            ' nextVal produces one row; the branch returning 1 only covers an empty result.
            If rc.Count = 0 Then
                Select請求書管理テーブルMax請求書番号 = 1
            Else
                Dim dr As DataRow = rc(0)
                Select請求書管理テーブルMax請求書番号 = Integer.Parse(dr.ItemArray(0).ToString)
            End If

            Return Select請求書管理テーブルMax請求書番号

        End Function


        '--------------------------------------------------
        '機能:請求書管理テーブルデータを追加する
        ' 引数:
        '   in 伝票番号郡
        '戻り値:
        '   請求書番号
        '--------------------------------------------------
        Public Function Insert請求書管理テーブル( _
                        ByVal 伝票番号郡() As Integer) As Integer

            ' Draws one invoice number and writes one row per slip in a single multi-row INSERT,
            ' all sharing that number. The number is also the function result; if the statement
            ' throws, the exception replaces it.
            Insert請求書管理テーブル = 0

            Try
                '請求書番号取得
                Insert請求書管理テーブル = Select請求書管理テーブルMax請求書番号()
                Dim sql As String = String.Empty

                sql &= "Insert INTO 請求書管理テーブル"
                sql &= "( 請求書番号, 伝票番号, 請求書発行日時, 有効フラグ)"
                sql &= " VALUES"

                Dim 伝票番号 As String
                For Each 伝票番号 In 伝票番号郡
                    ' For invoice 40 and slips {5, 12} the list becomes (40, 5, 'time', '1'),(40,
                    ' 12, 'time', '1') once the last comma is trimmed; every new row starts with
                    ' 有効フラグ '1'.
                    sql &= String.Format("({0}, ", Insert請求書管理テーブル)

                    sql &= String.Format("{0}, ", 伝票番号)
                    ' Date.Now is read again for each row, so rows of one invoice can differ by a
                    ' second if the loop runs across a second boundary.
                    sql &= String.Format("'{0}', ", Date.Now.ToString("yyyy-MM-dd HH:mm:ss"))
                    sql &= String.Format("'{0}'),", "1")
                Next

                '余分な,を削除
                sql = sql.TrimEnd(","c)
                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)

                ' The row count is not compared with the number of slips; success is judged only
                ' by the absence of an exception.
                Dim Result As Integer = da.ExecuteNonQuery

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:顧客請求先組合せマスターデータを追加する
        '
        ' 引数:
        '   in 内容
        '戻り値:
        '   True:追加成功
        '--------------------------------------------------
        Public Function Insert顧客請求先組合せマスター( _
                ByVal 顧客id As Integer, _
                ByVal 請求先no As Integer) As Boolean

            Insert顧客請求先組合せマスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Insert INTO 顧客請求先組合せマスター"
                sql &= "( 顧客id, 請求先no)"
                sql &= " VALUES"
                sql &= String.Format("({0}, ", 顧客id)
                ' The value pair ends with a comma, which the TrimEnd below removes, the same
                ' pattern Insert請求書管理テーブル uses for its multi-row list.
                sql &= String.Format(" {0}),", 請求先no)

                '余分な,を削除
                sql = sql.TrimEnd(","c)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Insert顧客請求先組合せマスター = True
                Else
                    Throw New ApplicationException("顧客請求先組合せマスター Insert 失敗")
                End If

                ' Reached only after the ret = 1 branch has already set True, so it does not
                ' change the result.
                Insert顧客請求先組合せマスター = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:顧客請求先組合せマスターデータを削除する
        ' 引数:
        '   in 顧客id:顧客id
        '戻り値:
        '   True:削除成功
        '--------------------------------------------------
        Public Function Delete顧客請求先組合せマスター(ByVal 顧客id As Integer) As Boolean

            ' Removes every link between the customer and its 請求先 rows. The 請求先マスター rows
            ' themselves stay, and zero links still returns True.
            Delete顧客請求先組合せマスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 顧客請求先組合せマスター"
                sql &= String.Format(" where ""顧客id""={0}", 顧客id)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                '複数件Deleteされる可能性があるので「ret=1」の条件は外す。
                Dim ret As Integer = da.ExecuteNonQuery

                Delete顧客請求先組合せマスター = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:見積データ関係（見積明細テーブル・見積管理テーブル・売上項目マスター）を見積番号をもとに取得する。
        ' 引数:
        '   in 見積番号郡:見積番号郡
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select見積データ関係For見積番号(ByVal 見積番号() As String) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select"
            sql &= " 見積明細テーブル.見積番号," & System.Environment.NewLine
            sql &= " 見積明細テーブル.品名," & System.Environment.NewLine
            sql &= " 見積明細テーブル.数量," & System.Environment.NewLine
            sql &= " 見積明細テーブル.単位," & System.Environment.NewLine
            sql &= " 見積明細テーブル.単価," & System.Environment.NewLine
            sql &= " 見積明細テーブル.詳細名称," & System.Environment.NewLine
            sql &= " 見積管理テーブル.備考," & System.Environment.NewLine
            sql &= " 見積管理テーブル.顧客id," & System.Environment.NewLine
            sql &= " 見積管理テーブル.請求先no," & System.Environment.NewLine
            sql &= " 見積管理テーブル.営業担当者," & System.Environment.NewLine
            sql &= " 売上項目マスター.売上項目id," & System.Environment.NewLine
            sql &= " 売上項目マスター.工程no," & System.Environment.NewLine
            sql &= " 売上項目マスター.工程名," & System.Environment.NewLine
            sql &= " 売上項目マスター.工程詳細no," & System.Environment.NewLine
            sql &= " 売上項目マスター.工程詳細名" & System.Environment.NewLine

            ' 見積明細 and 見積管理 are inner-joined, so details without a header row are left out.
            ' 売上項目マスター is left-joined on 詳細, so a detail whose 詳細 matches no item still appears,
            ' with NULL item columns.
            sql &= " From 見積明細テーブル join 見積管理テーブル on 見積明細テーブル.見積番号 = 見積管理テーブル.見積番号" & System.Environment.NewLine
            sql &= " left join 売上項目マスター on 売上項目マスター.売上項目id = 見積明細テーブル.詳細" & System.Environment.NewLine

            sql &= " where 1=1" & System.Environment.NewLine

            Dim i As Integer
            Dim count As Integer = 見積番号.Length
            ' The loop counts from 1 so the first number can open the parenthesis with "and (" and
            ' later ones add " or ...". For {'A1', 'B2'} the condition becomes and (見積管理テーブル.見積番号
            ' = 'A1' or 見積管理テーブル.見積番号 = 'B2').
            For i = 1 To count

                Dim 見積番 As String = 見積番号(i - 1)
                If i = 1 Then
                    sql &= String.Format(" and (見積管理テーブル.見積番号 = '{0}'", EscapeSqlText(見積番)) & System.Environment.NewLine
                Else
                    sql &= String.Format(" or 見積管理テーブル.見積番号 = '{0}'", EscapeSqlText(見積番)) & System.Environment.NewLine
                End If

            Next

            ' Closes the group opened by the first loop pass, so the array needs at least one 見積番号
            ' for the parentheses to balance.
            sql &= ")" & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 見積データ関係（見積明細テーブル・見積管理テーブル・売上項目マスター）を指示書番号をもとに取得する。
        ' 引数:
        '   in 指示書番号:指示書番号
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select見積データ関係For指示書番号(ByVal 指示書番号 As String) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select"
            sql &= " 見積明細テーブル.見積番号," & System.Environment.NewLine
            sql &= " 見積明細テーブル.品名," & System.Environment.NewLine
            sql &= " 見積明細テーブル.数量," & System.Environment.NewLine
            sql &= " 見積明細テーブル.単位," & System.Environment.NewLine
            sql &= " 見積明細テーブル.単価," & System.Environment.NewLine
            sql &= " 見積明細テーブル.詳細名称," & System.Environment.NewLine
            sql &= " 見積管理テーブル.備考," & System.Environment.NewLine
            sql &= " 見積管理テーブル.顧客id," & System.Environment.NewLine
            sql &= " 見積管理テーブル.請求先no," & System.Environment.NewLine
            sql &= " 見積管理テーブル.営業担当者," & System.Environment.NewLine
            sql &= " 見積管理テーブル.小数点フラグ," & System.Environment.NewLine
            sql &= " 売上項目マスター.売上項目id," & System.Environment.NewLine
            sql &= " 売上項目マスター.工程no," & System.Environment.NewLine
            sql &= " 売上項目マスター.工程名," & System.Environment.NewLine
            sql &= " 売上項目マスター.工程詳細no," & System.Environment.NewLine

            sql &= " 業務マスター.指示書no," & System.Environment.NewLine
            sql &= " 業務マスター.見積書1no," & System.Environment.NewLine
            sql &= " 業務マスター.見積書2no," & System.Environment.NewLine
            sql &= " 業務マスター.見積書3no," & System.Environment.NewLine
            sql &= " 業務マスター.見積書4no," & System.Environment.NewLine
            sql &= " 業務マスター.担当者id," & System.Environment.NewLine
            sql &= " 業務マスター.売上連絡用メモ," & System.Environment.NewLine

            sql &= " 売上項目マスター.工程詳細名" & System.Environment.NewLine

            ' All four tables are joined with commas and where conditions, so every join is inner.
            ' A detail whose 詳細 has no 売上項目マスター row is dropped here, unlike in
            ' Select見積データ関係For見積番号, which keeps such details.
            sql &= " From 見積明細テーブル, 見積管理テーブル, 業務マスター, 売上項目マスター" & System.Environment.NewLine

            ' 業務マスター is linked through 見積書no only. Its 見積書1no to 見積書4no columns are returned but
            ' play no part in the matching.
            sql &= " where 業務マスター.見積書no = 見積管理テーブル.見積番号" & System.Environment.NewLine
            sql &= String.Format(" and (業務マスター.指示書no = '{0}')", EscapeSqlText(指示書番号)) & System.Environment.NewLine
            sql &= " and 見積明細テーブル.見積番号 = 見積管理テーブル.見積番号" & System.Environment.NewLine
            sql &= " and 売上項目マスター.売上項目id = 見積明細テーブル.詳細" & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function


        '--------------------------------------------------
        '機能: 入金情報テーブルのレコードを削除する
        ' 引数:
        '   請求先no
        '   入金日
        '戻り値:
        '  削除成功かどうか
        '--------------------------------------------------
        Public Function Delete入金情報テーブル(ByVal 請求先no As Integer, ByVal 入金日 As Date) As Boolean

            ' Deletes every payment of one 請求先 on one day at once, whatever the amounts; zero rows
            ' still returns True.
            Delete入金情報テーブル = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 入金情報テーブル" & System.Environment.NewLine
                sql &= String.Format(" where ""請求先no""={0}", 請求先no) & System.Environment.NewLine
                sql &= String.Format(" and ""入金日""='{0}'", 入金日.ToString("yyyy-MM-dd")) & System.Environment.NewLine

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                '複数件Deleteされる可能性があるので「ret=1」の条件は外す。
                Dim ret As Integer = da.ExecuteNonQuery
                Delete入金情報テーブル = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能: 入金情報テーブルを開始入金日と終了入金日をもとに削除する
        ' 引数:
        '   開始入金日
        '   終了入金日
        '戻り値:
        '   削除成功かどうか
        '--------------------------------------------------
        Public Function Delete入金情報テーブルFor開始入金日AND終了入金日(ByVal 開始入金日 As Date, ByVal 終了入金日 As Date) As Boolean

            Delete入金情報テーブルFor開始入金日AND終了入金日 = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 入金情報テーブル" & System.Environment.NewLine
                ' Both ends are inclusive and the range covers every 請求先. A start later than the
                ' end deletes nothing and still returns True.
                sql &= String.Format(" where ""入金日"">='{0}'", 開始入金日.ToString("yyyy-MM-dd")) & System.Environment.NewLine
                sql &= String.Format(" and ""入金日""<='{0}'", 終了入金日.ToString("yyyy-MM-dd")) & System.Environment.NewLine

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                Delete入金情報テーブルFor開始入金日AND終了入金日 = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能: 入金情報テーブルを追加する
        ' 引数:
        '   請求先no
        '   入金日
        '   入金金額 
        ' 登録者
        ' 備考
        '戻り値:
        '  成功かどうか
        '--------------------------------------------------
        Public Function Insert入金情報テーブル( _
                ByVal 請求先no As Integer, _
                ByVal 入金日 As Date, _
                ByVal 入金金額 As Integer, _
                ByVal 登録者 As Integer, _
                ByVal 備考 As String) As Boolean

            Insert入金情報テーブル = False

            Try
                Dim sql As String = String.Empty
                sql &= "Insert INTO 入金情報テーブル"
                sql &= "( 請求先no, 入金日, 入金金額, 登録者, 備考, 登録日時)"
                sql &= " VALUES("
                sql &= String.Format("{0}, ", 請求先no)
                sql &= String.Format("'{0}', ", 入金日.ToString("yyyy-MM-dd"))
                sql &= String.Format("{0}, ", 入金金額)
                sql &= String.Format("{0}, ", 登録者)
                sql &= String.Format("'{0}', ", EscapeSqlText(備考))
                ' 登録日時 gets only the date part of the client clock, whereas the 売上 methods write
                ' 更新日時 with hours, minutes and seconds.
                sql &= String.Format("'{0}')", Date.Now.ToString("yyyy-MM-dd"))

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Insert入金情報テーブル = True
                Else
                    Throw New ApplicationException("入金情報テーブル Insert 失敗")
                End If

                ' Only reached after ret = 1 has already set True, so it leaves the result as it
                ' is.
                Insert入金情報テーブル = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:売上一覧画面のための検索SQL
        ' 引数:
        '   in 伝票番号:  
        ' 請求先no
        ' 開始伝票日付
        ' 終了伝票日付
        ' 開始請求日
        ' 終了請求日
        ' 開始入金予定日
        ' 終了入金予定日
        ' 伝票発行状態
        ' 指示書番号
        ' 見積番号
        ' 請求書発行
        ' 請求書番号
        ' 削除済みも含める
        ' 専用伝票
        ' 通貨
        ' 登録状態
        ' 送付状態
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select売上一覧画面検索( _
                ByVal 伝票番号 As Nullable(Of Integer), _
                ByVal 請求先no As String, _
                ByVal 開始伝票日付 As Nullable(Of Date), _
                ByVal 終了伝票日付 As Nullable(Of Date), _
                ByVal 開始請求日 As Nullable(Of Date), _
                ByVal 終了請求日 As Nullable(Of Date), _
                ByVal 開始入金予定日 As Nullable(Of Date), _
                ByVal 終了入金予定日 As Nullable(Of Date), _
                ByVal 伝票発行状態 As Nullable(Of Integer), _
                ByVal 指示書番号 As String, _
                ByVal 見積番号 As String, _
                ByVal 請求書発行 As Integer, _
                ByVal 請求書番号 As Nullable(Of Integer), _
                ByVal 削除済みも含める As Nullable(Of Integer), _
                ByVal 専用伝票 As Integer, _
                ByVal 通貨 As Integer, _
                ByVal 登録状態 As Nullable(Of Integer), _
                ByVal 送付状態 As Nullable(Of Integer)) As DataRowCollection

            ' Returns one row per slip detail line, joined with its invoice, customer, 請求先 and
            ' staff rows, then narrowed by optional filters; unset Nullable arguments and empty
            ' strings add no condition. The invoice left join includes invalidated rows too, so a
            ' slip on several invoice rows repeats each of its detail lines once per invoice row.
            Dim sql As String = String.Empty
            sql &= "select" & System.Environment.NewLine
            sql &= " 売上明細テーブル.ドル単価, " & System.Environment.NewLine
            sql &= " 売上管理テーブル.通貨フラグ, " & System.Environment.NewLine
            sql &= " 売上管理テーブル.為替レート, " & System.Environment.NewLine
            sql &= " 請求書管理テーブル.有効フラグ, " & System.Environment.NewLine
            sql &= " 売上管理テーブル.請求日, " & System.Environment.NewLine
            sql &= " 請求書管理テーブル.請求書番号," & System.Environment.NewLine
            sql &= " 売上管理テーブル.伝票番号," & System.Environment.NewLine
            sql &= " 売上管理テーブル.""顧客ID""," & System.Environment.NewLine
            sql &= " 売上管理テーブル.見積番号," & System.Environment.NewLine
            sql &= " 売上管理テーブル.送付状態," & System.Environment.NewLine
            sql &= " 顧客マスター.会社名," & System.Environment.NewLine
            sql &= " 顧客マスター.得意先コード," & System.Environment.NewLine
            sql &= " 請求先マスター.請求先no, " & System.Environment.NewLine
            sql &= " 請求先マスター.専用伝票, " & System.Environment.NewLine
            sql &= " 請求先マスター.請求先名," & System.Environment.NewLine
            ' 請求先no appears twice in the select list. DataTable.Fill renames the second copy, so
            ' code reading the column by name gets the first.
            sql &= " 請求先マスター.請求先no," & System.Environment.NewLine
            sql &= " 請求先マスター.端数処理," & System.Environment.NewLine
            sql &= " 請求先マスター.回収種別," & System.Environment.NewLine
            sql &= " 社員マスター.氏名," & System.Environment.NewLine
            sql &= " 売上明細テーブル.品名," & System.Environment.NewLine
            sql &= " 売上明細テーブル.単位," & System.Environment.NewLine
            sql &= " 売上明細テーブル.詳細内容," & System.Environment.NewLine
            sql &= " 売上明細テーブル.数量," & System.Environment.NewLine
            sql &= " 売上明細テーブル.単価," & System.Environment.NewLine
            sql &= " 売上明細テーブル.税込み単価," & System.Environment.NewLine
            sql &= " 売上明細テーブル.備考," & System.Environment.NewLine
            sql &= " 売上管理テーブル.伝票日付," & System.Environment.NewLine
            sql &= " 売上管理テーブル.伝票発行状態, " & System.Environment.NewLine
            sql &= " 売上管理テーブル.課税方法, " & System.Environment.NewLine
            sql &= " 売上管理テーブル.税区分, " & System.Environment.NewLine
            sql &= " 売上管理テーブル.入金予定日, " & System.Environment.NewLine
            sql &= " 売上管理テーブル.合計から値引" & System.Environment.NewLine
            ' The join to 売上明細テーブル is inner, so a slip without any detail lines does not appear at
            ' all.
            sql &= " from 売上管理テーブル join 売上明細テーブル on 売上管理テーブル.伝票番号 = 売上明細テーブル.伝票番号" & System.Environment.NewLine
            sql &= " left join 請求書管理テーブル on 売上管理テーブル.伝票番号 = 請求書管理テーブル.伝票番号" & System.Environment.NewLine

            sql &= " left join 顧客マスター on 売上管理テーブル.""顧客ID"" = 顧客マスター.顧客id" & System.Environment.NewLine
            sql &= " left join 請求先マスター on 売上管理テーブル.請求先no = 請求先マスター.請求先no" & System.Environment.NewLine
            sql &= " left join 社員マスター on 売上管理テーブル.営業担当者 = 社員マスター.社員ID" & System.Environment.NewLine

            'ADD 2014/9/2
            sql &= " where" & vbTab & "1=1" & System.Environment.NewLine


            ' For a Nullable, Is Nothing is true when it has no value, so an unset 伝票番号 adds no
            ' condition.
            If Not 伝票番号 Is Nothing Then
                sql &= String.Format(" and 売上管理テーブル.伝票番号 = {0}", 伝票番号.Value) & System.Environment.NewLine
            End If

            If Not String.IsNullOrEmpty(請求先no) Then
                ' The argument named 請求先no is used as search text against 請求先名 as a substring
                ' match; it is not compared with the 請求先no column.
                sql &= String.Format(" and 請求先マスター.請求先名 like ('%{0}%')", EscapeSqlText(請求先no)) & System.Environment.NewLine
            End If

            ' A date range is applied only when both ends are set; one end alone is ignored rather
            ' than treated as open-ended. The ends are inclusive and sent as yyyy-MM-dd text. And
            ' evaluates both sides, which is harmless here.
            If Not 開始伝票日付 Is Nothing And Not 終了伝票日付 Is Nothing Then
                sql &= String.Format(" and 売上管理テーブル.伝票日付 >= '{0}'", 開始伝票日付.Value.ToString("yyyy-MM-dd")) & System.Environment.NewLine
                sql &= String.Format(" and 売上管理テーブル.伝票日付 <= '{0}'", 終了伝票日付.Value.ToString("yyyy-MM-dd")) & System.Environment.NewLine
            End If

            If Not 開始請求日 Is Nothing And Not 終了請求日 Is Nothing Then
                sql &= String.Format(" and 売上管理テーブル.請求日 >= '{0}'", 開始請求日.Value.ToString("yyyy-MM-dd")) & System.Environment.NewLine
                sql &= String.Format(" and 売上管理テーブル.請求日 <= '{0}'", 終了請求日.Value.ToString("yyyy-MM-dd")) & System.Environment.NewLine
            End If

            If Not 開始入金予定日 Is Nothing And Not 終了入金予定日 Is Nothing Then
                sql &= String.Format(" and 売上管理テーブル.入金予定日 >= '{0}'", 開始入金予定日.Value.ToString("yyyy-MM-dd")) & System.Environment.NewLine
                sql &= String.Format(" and 売上管理テーブル.入金予定日 <= '{0}'", 終了入金予定日.Value.ToString("yyyy-MM-dd")) & System.Environment.NewLine
            End If

            If Not 伝票発行状態 Is Nothing Then
                ' 伝票発行状態 2 adds no filter, the same as passing Nothing; any other value must match
                ' exactly.
                If 伝票発行状態.Value <> 2 Then
                    sql &= String.Format(" and 売上管理テーブル.伝票発行状態 = {0}", 伝票発行状態.Value) & System.Environment.NewLine
                End If
            End If

            If Not String.IsNullOrEmpty(指示書番号) Then
                sql &= String.Format(" and 売上管理テーブル.指示書番号 like ('%{0}%')", EscapeSqlText(指示書番号)) & System.Environment.NewLine
            End If

            If Not String.IsNullOrEmpty(見積番号) Then
                sql &= String.Format(" and 売上管理テーブル.見積番号 like ('%{0}%')", EscapeSqlText(見積番号)) & System.Environment.NewLine
            End If

            '請求書発行（全て、印刷済み、未印刷
            If 請求書発行 = 1 Then
                ' 請求書発行 1 keeps slips that have an invoice row, or those on one invoice when 請求書番号
                ' is given; 2 keeps slips with no invoice row at all; 3 filters on 請求書番号 only when
                ' one is given; other values add nothing. 有効フラグ is not tested, so an invalidated
                ' invoice row still counts as issued.
                If Not 請求書番号 Is Nothing Then
                    sql &= String.Format(" and 請求書管理テーブル.請求書番号 = {0}", 請求書番号.Value) & System.Environment.NewLine
                Else
                    sql &= String.Format(" and 請求書管理テーブル.請求書番号 is not null") & System.Environment.NewLine
                End If
            ElseIf 請求書発行 = 2 Then
                sql &= String.Format(" and 請求書管理テーブル.請求書番号 is null") & System.Environment.NewLine
            ElseIf 請求書発行 = 3 Then
                If Not 請求書番号 Is Nothing Then
                    sql &= String.Format(" and 請求書管理テーブル.請求書番号 = {0}", 請求書番号) & System.Environment.NewLine
                End If
            End If

            '専用伝票（全て　専用伝票、専用伝票ではない）
            If 専用伝票 = 1 Then
                ' 専用伝票 1 keeps 請求先 rows with '1' and 2 those with '0'; 3 and other values keep
                ' everything. Under 1 and 2 a slip without a matching 請求先 row drops out, because a
                ' comparison with NULL is not true.
                sql &= String.Format(" and 請求先マスター.専用伝票 = '{0}'", 1) & System.Environment.NewLine
            ElseIf 専用伝票 = 2 Then
                sql &= String.Format(" and 請求先マスター.専用伝票 = '{0}'", 0) & System.Environment.NewLine
            ElseIf 専用伝票 = 3 Then
                '何もしない　（全て）
            End If

            '通貨（全て　円、ドル）
            If 通貨 = 1 Then
                ' 通貨 1 selects 通貨フラグ '0' and 2 selects '1', one step off from the argument; 3 and
                ' other values apply no currency filter.
                sql &= String.Format(" and 売上管理テーブル.通貨フラグ = '{0}'", 0) & System.Environment.NewLine
            ElseIf 通貨 = 2 Then
                sql &= String.Format(" and 売上管理テーブル.通貨フラグ = '{0}'", 1) & System.Environment.NewLine
            ElseIf 通貨 = 3 Then
                '何もしない　（全て）
            End If

            '登録状態（全て　登録済み、未登録）
            If Not 登録状態 Is Nothing Then
                ' Exact equality when given. String.Format prints the Nullable's value directly,
                ' so 登録状態 1 becomes = 1.
                sql &= String.Format(" and 売上管理テーブル.登録状態 = {0}", 登録状態) & System.Environment.NewLine
            End If
            '送付状態
            If Not 送付状態 Is Nothing Then
                sql &= String.Format(" and 売上管理テーブル.送付状態 = {0}", 送付状態) & System.Environment.NewLine
            End If

            ' PostgreSQL puts NULLs first in descending order, so slips without an invoice row
            ' lead the list, followed by the highest invoice numbers.
            sql &= " order by 請求書管理テーブル.請求書番号" & System.Environment.NewLine
            sql &= " desc"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 売上管理テーブルを伝票番号をもとに削除する
        ' 引数:
        '   in 伝票番号
        '戻り値:
        '   常にFalse
        '--------------------------------------------------
        Public Function Delete売上管理テーブルFrom伝票番号(ByVal 伝票番号 As Integer) As Boolean

            ' Runs the same delete as Delete売上管理テーブル without the row-count check, so a slip that
            ' is already gone raises nothing. Detail and invoice rows are removed by their own
            ' methods.
            Delete売上管理テーブルFrom伝票番号 = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 売上管理テーブル"
                sql &= String.Format(" where ""伝票番号""='{0}'", 伝票番号)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能: 売上明細テーブルを伝票番号をもとに削除する
        ' 引数:
        '   in 伝票番号
        '戻り値:
        '   常にFalse
        '--------------------------------------------------
        Public Function Delete売上明細テーブルFrom伝票番号(ByVal 伝票番号 As Integer) As Boolean

            ' Removes every detail line of the slip in one statement; a slip with no lines is not
            ' an error.
            Delete売上明細テーブルFrom伝票番号 = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 売上明細テーブル"
                sql &= String.Format(" where ""伝票番号""='{0}'", 伝票番号)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能: 請求書管理テーブルを伝票番号をもとに削除する
        ' 引数:
        '   in 伝票番号
        '戻り値:
        '   常にFalse
        '--------------------------------------------------
        Public Function Delete請求書管理テーブルFrom伝票番号(ByVal 伝票番号 As Integer) As Boolean

            ' Deletes this slip's invoice rows outright, valid and invalidated alike, whereas the
            ' OFF methods only set 有効フラグ to '0'. Other slips on the same invoice keep their rows.
            Delete請求書管理テーブルFrom伝票番号 = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 請求書管理テーブル"
                sql &= String.Format(" where ""伝票番号""='{0}'", 伝票番号)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                '複数件Deleteされる可能性があるので「ret=1」の条件は外す。

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:売上項目マスターを売上項目idをもとに取得する
        ' 引数:
        '   in 売上項目id:売上項目id
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select売上項目マスターFor売上項目id(ByVal 売上項目id As Integer) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 売上項目マスター"
            ' The Integer id is quoted and cast by PostgreSQL; at most the matching item row comes
            ' back.
            sql &= String.Format(" where ""売上項目id""='{0}'", 売上項目id)

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            ' With 売上項目id as the primary key, callers can use Rows.Find(id). The assignment would
            ' throw if the result held the same id twice.
            With dt
                'プライマリーキーを設定する
                Dim pk(0) As DataColumn

                'プライマリーキー列１つ目
                pk(0) = dt.Columns("売上項目id")

                'プライマリーキーの設定
                .PrimaryKey = pk
            End With

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 売上項目マスターを全件取得する
        ' 引数:
        '   なし
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select売上項目マスター() As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 売上項目マスター"
            sql &= " ORDER by ""売上項目id"""

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            ' The key covers the whole item list, so any item can be found by id with Rows.Find
            ' instead of scanning the rows; duplicate ids in the table would make this assignment
            ' throw.
            With dt
                'プライマリーキーを設定する
                Dim pk(0) As DataColumn

                'プライマリーキー列１つ目
                pk(0) = dt.Columns("売上項目id")

                'プライマリーキーの設定
                .PrimaryKey = pk
            End With

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能:売上マスターデータを伝票番号をもとに取得する
        ' 引数:
        '   in 伝票番号:伝票番号
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select売上マスターFor伝票番号(ByVal 伝票番号 As Integer) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 売上マスター"
            ' The key is written bare here; the 売上管理 methods quote theirs, and both forms match
            ' the same way.
            sql &= String.Format(" where ""伝票番号""={0}", 伝票番号)

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能:売上マスターデータの売上idの最大値を取得する
        ' 引数:
        '   なし
        '戻り値:
        '   売上idの最大値（データなしは0）
        '--------------------------------------------------
        Public Function Select売上マスターMAX売上id() As Integer

            Dim sql As String = String.Empty
            ' MAX over an empty table gives NULL, mapped to 0 below, so adding one gives 1 for the
            ' first 売上 row.
            sql &= "Select MAX(売上id)"
            sql &= " From 売上マスター"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim rc As DataRowCollection = dt.Rows
            Dim dr As DataRow = rc(0)
            Dim retInt As Integer = 0
            If IsDBNull(dr.ItemArray(0)) Then
                retInt = 0
            Else
                retInt = Integer.Parse(dr.ItemArray(0).ToString)
            End If

            Return retInt

        End Function

        '--------------------------------------------------
        '機能: 売上マスター1件を追加する
        ' 引数:
        '   in 売上id
        ' 業務id
        ' 業務詳細id
        ' 入力社員id
        ' その他
        ' 作成者id
        ' 確認者id
        ' 伝票
        ' 入金
        ' 伝票番号
        ' 入力日
        '戻り値:
        '   True:追加成功
        '--------------------------------------------------
        Public Function Insert売上マスター( _
                ByVal 売上id As Integer, _
                ByVal 業務id As Integer, _
                ByVal 業務詳細id As Integer, _
                ByVal 入力社員id As Integer, _
                ByVal その他 As String, _
                ByVal 作成者id As Integer, _
                ByVal 確認者id As Integer, _
                ByVal 伝票 As Boolean, _
                ByVal 入金 As Boolean, _
                ByVal 伝票番号 As Integer, _
                ByVal 入力日 As Date) As Boolean

            Insert売上マスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Insert INTO 売上マスター"
                sql &= "( 売上id, 業務id, 業務詳細id, 入力社員id, 入力日, その他, 作成者id, 確認者id, 伝票, 入金, 伝票番号)"
                sql &= " VALUES("
                sql &= String.Format("{0}, ", 売上id)
                sql &= String.Format("{0}, ", 業務id)
                sql &= String.Format("{0}, ", 業務詳細id)
                sql &= String.Format("{0}, ", 入力社員id)
                ' 入力日 is printed by String.Format with the current culture's default date and time
                ' pattern, not the yyyy-MM-dd used by most methods here, and PostgreSQL parses
                ' whatever text that pattern produces.
                sql &= String.Format("'{0}', ", 入力日)
                sql &= String.Format("'{0}', ", EscapeSqlText(その他))
                sql &= String.Format("{0}, ", 作成者id)
                sql &= String.Format("{0}, ", 確認者id)
                ' Boolean.ToString gives True or False, which PostgreSQL reads as boolean keywords
                ' without quotes.
                sql &= String.Format("{0}, ", 伝票)
                sql &= String.Format("{0}, ", 入金)
                sql &= String.Format("{0})", 伝票番号)

                Dim da As New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Insert売上マスター = True
                Else
                    Throw New ApplicationException("売上マスター Insert 失敗")
                End If

                ' Reached only after ret = 1 has already set True, so the result does not change.
                Insert売上マスター = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能: 売上マスターを伝票番号をもとに削除する
        ' 引数:
        '   in 伝票番号
        '戻り値:
        '   常にFalse
        '--------------------------------------------------
        Public Function Delete売上マスターFor伝票番号(ByVal 伝票番号 As Integer) As Boolean

            'ADD 2014/8/20
            Delete売上マスターFor伝票番号 = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 売上マスター"
                ' Deletes every 売上マスター row with this slip number. 売上詳細マスター rows are handled by the
                ' Delete売上詳細マスター methods, not by this statement.
                sql &= String.Format(" where ""伝票番号""={0}", 伝票番号)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能: 売上マスターを売上idをもとに削除する
        ' 引数:
        '   in 売上id
        '戻り値:
        '   常にFalse
        '--------------------------------------------------
        Public Function Delete売上マスターFor売上id(ByVal 売上id As Integer) As Boolean

            'ADD 2014/8/20
            Delete売上マスターFor売上id = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 売上マスター"
                ' Deletes by 売上id. The count is not checked, so an unknown id passes silently.
                sql &= String.Format(" where ""売上id""={0}", 売上id)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能: 売上詳細マスター1件を追加する
        ' 引数:
        '   in 売上詳細id
        ' 売上id
        ' 工程no
        ' 工程
        ' 工程詳細no
        ' 工程詳細
        ' 数量
        ' アットマーク（@）
        ' マイナス調整金額（－調整金額）
        ' プラス調整金額（＋調整金額）
        ' 備考
        '戻り値:
        '   True:追加成功
        '--------------------------------------------------
        Public Function Insert売上詳細マスター( _
                ByVal 売上詳細id As Integer, _
                ByVal 売上id As Integer, _
                ByVal 工程no As Integer, _
                ByVal 工程 As String, _
                ByVal 工程詳細no As Integer, _
                ByVal 工程詳細 As String, _
                ByVal 数量 As Integer, _
                ByVal アットマーク As Double, _
                ByVal マイナス調整金額 As Integer, _
                ByVal プラス調整金額 As Integer, _
                ByVal 備考 As String) As Boolean

            Insert売上詳細マスター = False

            Try
                Dim sql As String = String.Empty
                sql &= "Insert INTO 売上詳細マスター"
                ' @ is an operator character and can only serve as a column name inside double
                ' quotes. Quoting the other names changes nothing, since they have no upper-case
                ' letters. アットマーク, マイナス調整金額 and プラス調整金額 fill "@", "－調整金額" and "＋調整金額" in that
                ' order.
                sql &= "( ""売上詳細id"", ""売上id"", ""工程no"", ""工程"", ""工程詳細no"", ""工程詳細"", ""数量"", ""@"", ""－調整金額"", ""＋調整金額"", 備考)"
                sql &= " VALUES("
                sql &= String.Format("{0}, ", 売上詳細id)
                sql &= String.Format("{0}, ", 売上id)
                sql &= String.Format("{0}, ", 工程no)
                sql &= String.Format("'{0}', ", EscapeSqlText(工程))
                sql &= String.Format("{0}, ", 工程詳細no)
                sql &= String.Format("'{0}', ", EscapeSqlText(工程詳細))
                sql &= String.Format("{0}, ", 数量)
                ' アットマーク is a Double written bare, so 2.5 goes in as 2.5; the two adjustment
                ' amounts are Integers.
                sql &= String.Format("{0}, ", アットマーク)
                sql &= String.Format("{0}, ", マイナス調整金額)
                sql &= String.Format("{0}, ", プラス調整金額)
                sql &= String.Format("'{0}')", EscapeSqlText(備考))

                Dim da As New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                If ret = 1 Then
                    Insert売上詳細マスター = True
                Else
                    Throw New ApplicationException("売上詳細マスター Insert 失敗")
                End If

                ' Only reached after ret = 1 has already set True, so it leaves the result
                ' unchanged.
                Insert売上詳細マスター = True

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能: 売上詳細マスターを売上idをもとに削除する
        ' 引数:
        '   in 売上id
        '戻り値:
        '   常にFalse
        '--------------------------------------------------
        Public Function Delete売上詳細マスターFor売上id(ByVal 売上id As Integer) As Boolean

            'ADD 2014/8/20
            Delete売上詳細マスターFor売上id = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 売上詳細マスター"
                ' Removes all detail rows under one 売上id; zero rows is not an error.
                sql &= String.Format(" where ""売上id""={0}", 売上id)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能: 売上詳細マスターを売上詳細idをもとに削除する
        ' 引数:
        '   in 売上詳細id
        '戻り値:
        '   常にFalse
        '--------------------------------------------------
        Public Function Delete売上詳細マスターFor売上詳細id(ByVal 売上詳細id As Integer) As Boolean

            'ADD 2014/8/20
            Delete売上詳細マスターFor売上詳細id = False

            Try
                Dim sql As String = String.Empty
                sql &= "Delete from 売上詳細マスター"
                ' Removes a single detail row by its own id, without a count check.
                sql &= String.Format(" where ""売上詳細id""={0}", 売上詳細id)

                Dim da As NpgsqlCommand = New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能:売上詳細マスターデータの売上詳細idの最大値を取得する
        ' 引数:
        '   なし
        '戻り値:
        '   売上詳細idの最大値（データなしは0）
        '--------------------------------------------------
        Public Function Select売上詳細マスターMAX売上詳細id() As Integer

            Dim sql As String = String.Empty
            ' MAX over an empty table returns NULL, which is turned into 0 below. With ids 1 to 8
            ' in use the result is 8.
            sql &= "Select MAX(売上詳細id)"
            sql &= " From 売上詳細マスター"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim rc As DataRowCollection = dt.Rows
            Dim dr As DataRow = rc(0)
            Dim retInt As Integer = 0
            If IsDBNull(dr.ItemArray(0)) Then
                retInt = 0
            Else
                retInt = Integer.Parse(dr.ItemArray(0).ToString)
            End If

            Return retInt

        End Function

        '--------------------------------------------------
        '機能:売上詳細マスターデータを売上詳細idをもとに取得する
        ' 引数:
        '   in 売上詳細id
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Selec売上詳細マスターFor売上詳細id(ByVal 売上詳細id As Integer) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 売上詳細マスター"
            ' The result is empty for an unknown id; the id is an Integer and goes in unquoted.
            sql &= String.Format(" where ""売上詳細id""={0}", 売上詳細id)

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 業務マスターを見積書noをもとに取得する
        ' 引数:
        '   in 見積書no
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select業務マスターFor見積書no(ByVal 見積書no As String) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 業務マスター"
            ' An exact match on the quoted, escaped 見積書no. Every 業務マスター row using that number
            ' comes back.
            sql &= String.Format(" where 見積書no='{0}'", EscapeSqlText(見積書no))

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function


        '--------------------------------------------------
        '機能: 業務マスターを指示書番号をもとに取得する
        ' 引数:
        '   in 指示書番号:指示書番号
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select業務マスターFor指示書番号(ByVal 指示書番号 As String) As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            sql &= " From 業務マスター"
            ' Gives the same result as Select業務マスターFor指示書no further down, which differs only in
            ' layout.
            sql &= String.Format(" where 指示書no='{0}'", EscapeSqlText(指示書番号))

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 業務マスターに指示書番号が存在するかチェックする
        ' 引数:
        '   in 指示書番号:指示書番号
        '戻り値:
        '   true:存在する
        '   false:存在しない
        '--------------------------------------------------
        Public Function is業務マスターFor指示書番号(ByVal 指示書番号 As String) As Boolean

            is業務マスターFor指示書番号 = False
            Dim sql As String = String.Empty

            sql &= "Select 指示書no" & System.Environment.NewLine
            sql &= " from 業務マスター" & System.Environment.NewLine
            ' Selects only the 指示書no column, since only the presence of a row matters here.
            sql &= String.Format(" where 指示書no = '{0}'", EscapeSqlText(指示書番号)) & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            ' One or more matching rows give True; duplicates count the same as a single match.
            If dc.Count > 0 Then
                is業務マスターFor指示書番号 = True
            Else
                is業務マスターFor指示書番号 = False
            End If

            Return is業務マスターFor指示書番号

        End Function

        '--------------------------------------------------
        '機能: 売上一覧検索パターンテーブルレコードを取得する
        ' 引数:
        '
        '戻り値:
        '   検索結果（DB-Sel-10対応）
        '--------------------------------------------------
        Public Function Select売上一覧検索パターンテーブル() As DataRowCollection

            Dim sql As String = String.Empty
            sql &= "Select *"
            ' Every pattern row, in the order PostgreSQL returns them.
            sql &= " From 売上一覧検索パターンテーブル"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 見積管理テーブルを見積番号をもとに取得する
        ' 引数:
        '   in 見積番号:見積番号
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select見積管理テーブルFor見積番号(ByVal 見積番号 As String) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select *" & System.Environment.NewLine
            sql &= " From 見積管理テーブル" & System.Environment.NewLine
            ' All header columns for one 見積番号; empty when the number is unknown.
            sql &= String.Format(" where ""見積番号""='{0}'", EscapeSqlText(見積番号)) & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 見積明細テーブルを見積番号をもとに取得する
        ' 引数:
        '   in 見積番号:見積番号
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select見積明細テーブルFor見積番号(ByVal 見積番号 As String) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select *" & System.Environment.NewLine
            sql &= " From 見積明細テーブル" & System.Environment.NewLine
            ' All detail rows of the 見積番号, with no order by, so their order is not fixed.
            sql &= String.Format(" where ""見積番号""='{0}'", EscapeSqlText(見積番号)) & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能:消費税テーブルを納品日をもとに取得する
        ' 引数:
        '   in 納品日
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select消費税テーブル(ByVal 納品日 As Date) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select 消費税, 税率, 税" & System.Environment.NewLine
            sql &= " From 消費税テーブル" & System.Environment.NewLine
            sql &= " where 1=1" & System.Environment.NewLine
            ' Keeps the rows whose date range covers 納品日, with both ends inclusive. Overlapping
            ' ranges can return more than one row, and a date outside every range gives an empty
            ' collection.
            sql &= String.Format(" and 税開始日付 <= '{0}'", 納品日.ToString("yyyy-MM-dd")) & System.Environment.NewLine
            sql &= String.Format(" and 税終了日付 >= '{0}'", 納品日.ToString("yyyy-MM-dd")) & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function


        '--------------------------------------------------
        '機能: 請求金額合計（通貨フラグだけで検索）
        ' 引数:
        '   請求日
        '   請求先no 
        ' 送付状態
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select請求金額合計Forドル通貨( _
            ByVal 請求日 As Date, _
            ByVal 請求先no As Integer, _
            ByVal 送付状態 As Integer) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select " & System.Environment.NewLine
            sql &= " 売上管理テーブル.""請求先no""" & System.Environment.NewLine
            sql &= " ,請求先マスター.請求先名" & System.Environment.NewLine
            ' Sums 数量 times 税込み単価 over the detail lines of slips with 通貨フラグ '1', for every 請求日 up
            ' to and including the given day. The total therefore runs from the first slip, not
            ' over one period.
            sql &= " ,sum(売上明細テーブル.数量*売上明細テーブル.税込み単価)as 金額" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 売上管理テーブル join 売上明細テーブル on 売上管理テーブル.伝票番号 = 売上明細テーブル.伝票番号" & System.Environment.NewLine
            sql &= " left join 請求先マスター on 売上管理テーブル.請求先no = 請求先マスター.請求先no" & System.Environment.NewLine
            sql &= "where 1=1" & System.Environment.NewLine
            sql &= String.Format(" and	売上管理テーブル.請求日 <= '{0}'", 請求日.ToString("yyyy-MM-dd")) & System.Environment.NewLine
            sql &= " and 売上管理テーブル.通貨フラグ = '1'" & System.Environment.NewLine
            sql &= String.Format(" and	売上管理テーブル.請求先no = {0}", 請求先no) & System.Environment.NewLine
            sql &= String.Format(" and 売上管理テーブル.送付状態 = {0}", 送付状態) & System.Environment.NewLine
            ' Grouping while filtering on one 請求先no yields one summed row for each 請求先no and 請求先名
            ' pair, and no row at all, rather than a zero, when nothing matches.
            sql &= " group by 売上管理テーブル.請求先no,請求先マスター.請求先名" & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 請求金額合計（ドル単価）
        ' 引数:
        '   請求日
        '   請求先no 
        ' 送付状態
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select請求金額合計Forドル通貨2nd( _
            ByVal 請求日 As Date, _
            ByVal 請求先no As Integer, _
            ByVal 送付状態 As Integer) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select " & System.Environment.NewLine
            sql &= " 売上管理テーブル.""請求先no""" & System.Environment.NewLine
            sql &= " ,請求先マスター.請求先名" & System.Environment.NewLine
            ' Same shape as the 通貨フラグ query, but sums 数量 times ドル単価 over lines that have a ドル単価,
            ' whatever the slip's 通貨フラグ.
            sql &= " ,sum(売上明細テーブル.数量*売上明細テーブル.ドル単価)as 金額" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 売上管理テーブル join 売上明細テーブル on 売上管理テーブル.伝票番号 = 売上明細テーブル.伝票番号" & System.Environment.NewLine
            sql &= " left join 請求先マスター on 売上管理テーブル.請求先no = 請求先マスター.請求先no" & System.Environment.NewLine
            sql &= "where 1=1" & System.Environment.NewLine
            sql &= String.Format(" and	売上管理テーブル.請求日 <= '{0}'", 請求日.ToString("yyyy-MM-dd")) & System.Environment.NewLine
            sql &= " and    売上明細テーブル.ドル単価 is not null" & System.Environment.NewLine
            sql &= String.Format(" and	売上管理テーブル.請求先no = {0}", 請求先no) & System.Environment.NewLine
            sql &= String.Format(" and 売上管理テーブル.送付状態 = {0}", 送付状態) & System.Environment.NewLine
            sql &= " group by 売上管理テーブル.請求先no,請求先マスター.請求先名" & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 請求金額合計
        ' 引数:
        '   請求日
        '   請求先no 
        ' 送付状態
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select請求金額合計( _
            ByVal 請求日 As Date, _
            ByVal 請求先no As Integer, _
            ByVal 送付状態 As Integer) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select " & System.Environment.NewLine
            sql &= " 売上管理テーブル.""請求先no""" & System.Environment.NewLine
            sql &= " ,請求先マスター.請求先名" & System.Environment.NewLine
            sql &= " ,sum(売上明細テーブル.数量*売上明細テーブル.税込み単価) as 金額" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 売上管理テーブル join 売上明細テーブル on 売上管理テーブル.伝票番号 = 売上明細テーブル.伝票番号" & System.Environment.NewLine
            sql &= " left join 請求先マスター on 売上管理テーブル.請求先no = 請求先マスター.請求先no" & System.Environment.NewLine
            sql &= "where 1=1" & System.Environment.NewLine
            sql &= String.Format(" and 売上管理テーブル.請求日 <= '{0}'", 請求日.ToString("yyyy-MM-dd")) & System.Environment.NewLine
            ' Counterpart of the ドル単価 query. Only lines without ドル単価 are summed here, so each
            ' detail line falls into exactly one of the two totals.
            sql &= " and 売上明細テーブル.ドル単価 is null" & System.Environment.NewLine
            sql &= String.Format(" and 売上管理テーブル.請求先no = {0}", 請求先no) & System.Environment.NewLine
            sql &= String.Format(" and 売上管理テーブル.送付状態 = {0}", 送付状態) & System.Environment.NewLine
            sql &= " group by 売上管理テーブル.請求先no,請求先マスター.請求先名" & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 入金金額合計
        ' 引数:
        '   入金日
        '   請求先no 
        '
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select入金金額合計( _
            ByVal 入金日 As Date, _
            ByVal 請求先no As Integer) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select " & System.Environment.NewLine
            sql &= " 入金情報テーブル.""請求先no""," & System.Environment.NewLine
            sql &= " 請求先マスター.請求先名," & System.Environment.NewLine
            ' The cumulative total of payments for one 請求先 up to and including 入金日; no row comes
            ' back when there are none.
            sql &= " sum(入金情報テーブル.入金金額) as 金額" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 入金情報テーブル left join 請求先マスター on 入金情報テーブル.請求先no = 請求先マスター.請求先no" & System.Environment.NewLine
            sql &= "where 1=1" & System.Environment.NewLine
            sql &= String.Format(" and	入金情報テーブル.入金日 <= '{0}'", 入金日.ToString("yyyy-MM-dd")) & System.Environment.NewLine
            sql &= String.Format(" and	入金情報テーブル.請求先no = {0}", 請求先no) & System.Environment.NewLine
            sql &= " group by 入金情報テーブル.請求先no, 請求先マスター.請求先名" & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function


        '--------------------------------------------------
        '機能: 入金予定情報
        ' 引数:
        '   入金予定開始日
        '   入金予定終了日
        ' 請求先no
        ' 送付対象
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select入金予定情報( _
            ByVal 入金予定開始日 As Date, _
            ByVal 入金予定終了日 As Date, _
            ByVal 請求先no As Integer, _
            ByVal 送付対象 As Integer) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select" & System.Environment.NewLine
            sql &= " 売上管理テーブル.請求先no" & System.Environment.NewLine
            sql &= " ,請求先マスター.請求先名" & System.Environment.NewLine
            sql &= " ,顧客マスター.会社名" & System.Environment.NewLine
            sql &= " ,売上管理テーブル.請求日" & System.Environment.NewLine
            sql &= " ,売上管理テーブル.入金予定日" & System.Environment.NewLine
            ' 売上明細テーブル is left-joined, so a slip without lines still forms a group, and its 請求金額
            ' is NULL when no line contributes.
            sql &= " ,sum(売上明細テーブル.税込み単価*売上明細テーブル.数量) as 請求金額" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 売上管理テーブル" & System.Environment.NewLine
            sql &= " left join 売上明細テーブル on (売上管理テーブル.伝票番号 = 売上明細テーブル.伝票番号)" & System.Environment.NewLine
            sql &= " left join 請求先マスター on (売上管理テーブル.請求先no = 請求先マスター.請求先no)" & System.Environment.NewLine
            sql &= " left join 顧客マスター on (売上管理テーブル.""顧客ID"" = 顧客マスター.顧客ID)" & System.Environment.NewLine
            sql &= "where 1=1" & System.Environment.NewLine
            sql &= String.Format(" and 売上管理テーブル.入金予定日 >= '{0}'", 入金予定開始日.ToString("yyyy-MM-dd")) & System.Environment.NewLine
            sql &= String.Format(" and 売上管理テーブル.入金予定日 <= '{0}'", 入金予定終了日.ToString("yyyy-MM-dd")) & System.Environment.NewLine
            ' 送付対象 is always applied, so the caller must pass the exact 送付状態 to report on.
            sql &= String.Format(" and 売上管理テーブル.送付状態 = {0}", 送付対象) & System.Environment.NewLine

            '全て以外なら設定
            If 請求先no <> -1 Then
                ' -1 means all 請求先; any other number restricts the report to one.
                sql &= String.Format(" and	売上管理テーブル.請求先no = {0}", 請求先no) & System.Environment.NewLine
            End If

            ' Groups by 請求先, company, 請求日 and 入金予定日, so one 請求先 yields a row for each distinct
            ' combination. Slips that share all four values are summed together.
            sql &= "group by" & System.Environment.NewLine
            sql &= " 売上管理テーブル.請求先no" & System.Environment.NewLine
            sql &= " ,請求先マスター.請求先名" & System.Environment.NewLine
            sql &= " ,顧客マスター.会社名" & System.Environment.NewLine
            sql &= " ,売上管理テーブル.請求日" & System.Environment.NewLine
            sql &= " ,売上管理テーブル.入金予定日" & System.Environment.NewLine
            sql &= "order by" & System.Environment.NewLine
            sql &= " 売上管理テーブル.請求先no" & System.Environment.NewLine
            sql &= " ,請求先マスター.請求先名" & System.Environment.NewLine
            sql &= " ,顧客マスター.会社名" & System.Environment.NewLine
            sql &= " ,売上管理テーブル.請求日" & System.Environment.NewLine
            sql &= " ,売上管理テーブル.入金予定日" & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 入金情報
        ' 引数:
        '   入金開始日
        '   入金終了日
        ' 請求先no
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select入金情報( _
            ByVal 入金開始日 As Date, _
            ByVal 入金終了日 As Date, _
            ByVal 請求先no As Integer) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select" & System.Environment.NewLine
            sql &= " 入金情報テーブル.請求先no" & System.Environment.NewLine
            sql &= " ,請求先マスター.請求先名" & System.Environment.NewLine
            sql &= " ,入金情報テーブル.入金日" & System.Environment.NewLine
            sql &= " ,入金情報テーブル.備考" & System.Environment.NewLine
            ' Sums per 請求先, day and 備考. Two payments on the same day with the same 備考 merge into
            ' one row, while different 備考 stay separate.
            sql &= " ,sum(入金金額) as 入金金額" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 入金情報テーブル" & System.Environment.NewLine
            sql &= " left join 請求先マスター on (入金情報テーブル.請求先no = 請求先マスター.請求先no)" & System.Environment.NewLine
            sql &= "where 1=1" & System.Environment.NewLine
            sql &= String.Format(" and	入金情報テーブル.入金日 >= '{0}'", 入金開始日.ToString("yyyy-MM-dd")) & System.Environment.NewLine
            sql &= String.Format(" and	入金情報テーブル.入金日 <= '{0}'", 入金終了日.ToString("yyyy-MM-dd")) & System.Environment.NewLine

            '全て以外なら設定
            If 請求先no <> -1 Then
                ' -1 means all 請求先; otherwise only the given one is listed.
                sql &= String.Format(" and	入金情報テーブル.請求先no = {0}", 請求先no) & System.Environment.NewLine
            End If

            sql &= "group by" & System.Environment.NewLine
            sql &= " 入金情報テーブル.請求先no" & System.Environment.NewLine
            sql &= " ,請求先マスター.請求先名" & System.Environment.NewLine
            sql &= " ,入金情報テーブル.入金日" & System.Environment.NewLine
            sql &= " ,入金情報テーブル.備考" & System.Environment.NewLine
            sql &= "order by" & System.Environment.NewLine
            sql &= " 入金情報テーブル.請求先no" & System.Environment.NewLine
            sql &= " ,請求先マスター.請求先名" & System.Environment.NewLine
            sql &= " ,入金情報テーブル.入金日" & System.Environment.NewLine
            sql &= " ,入金情報テーブル.備考" & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 納品書ファイル整理	情報
        ' 引数:
        '   in 伝票番号
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select納品書ファイル情報( _
            ByVal 伝票番号 As Integer) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select" & System.Environment.NewLine
            sql &= " 売上管理テーブル.伝票番号" & System.Environment.NewLine
            sql &= " ,売上管理テーブル.伝票日付" & System.Environment.NewLine
            sql &= " ,売上管理テーブル.請求日" & System.Environment.NewLine
            sql &= " ,売上管理テーブル.登録状態" & System.Environment.NewLine
            sql &= " ,売上管理テーブル.送付状態" & System.Environment.NewLine
            sql &= " ,請求先マスター.請求先名" & System.Environment.NewLine
            sql &= " ,請求書管理テーブル.請求書番号" & System.Environment.NewLine
            sql &= " ,請求書管理テーブル.請求書発行日時" & System.Environment.NewLine
            sql &= " ,請求書管理テーブル.有効フラグ" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 売上管理テーブル" & System.Environment.NewLine
            ' The outer joins keep the slip even without a 請求先 or invoice row. With several
            ' invoice rows, valid or not, the slip comes back once per row.
            sql &= " LEFT OUTER JOIN 請求先マスター ON (請求先マスター.請求先no = 売上管理テーブル.請求先no)" & System.Environment.NewLine
            sql &= " LEFT OUTER JOIN 請求書管理テーブル ON (請求書管理テーブル.伝票番号 = 売上管理テーブル.伝票番号)" & System.Environment.NewLine
            sql &= "where 1=1" & System.Environment.NewLine
            sql &= String.Format(" and	売上管理テーブル.伝票番号 = {0}", 伝票番号) & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 顧客マスターを会社名をもとに取得する
        ' 引数:
        '   in 会社名
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select顧客マスターFor会社名(ByVal 会社名 As String) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select" & System.Environment.NewLine
            sql &= " 顧客マスター.*" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 顧客マスター" & System.Environment.NewLine
            sql &= "where 1=1" & System.Environment.NewLine
            ' An exact, case-sensitive match on the whole 会社名; partial names return nothing.
            sql &= String.Format(" and	顧客マスター.会社名 = '{0}'", EscapeSqlText(会社名)) & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 業務マスターを集計用指示書noをもとに取得する
        ' 引数:
        '   in 集計用指示書no
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select業務マスターFor集計用指示書no(ByVal 集計用指示書no As String) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select" & System.Environment.NewLine
            sql &= " 業務マスター.*" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 業務マスター" & System.Environment.NewLine
            sql &= "where 1=1" & System.Environment.NewLine
            ' An exact match on 集計用指示書no. Several 業務マスター rows can share one value, and all of them
            ' come back.
            sql &= String.Format(" and	業務マスター.集計用指示書no = '{0}'", EscapeSqlText(集計用指示書no)) & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 業務マスターを指示書noをもとに取得する
        ' 引数:
        '   in 指示書no
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select業務マスターFor指示書no(ByVal 指示書no As String) As DataRowCollection

            Dim sql As String = String.Empty

            sql &= "Select" & System.Environment.NewLine
            sql &= " 業務マスター.*" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 業務マスター" & System.Environment.NewLine
            sql &= "where 1=1" & System.Environment.NewLine
            ' Same result as Select業務マスターFor指示書番号 above.
            sql &= String.Format(" and	業務マスター.指示書no = '{0}'", EscapeSqlText(指示書no)) & System.Environment.NewLine

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As DataRowCollection
            dc = dt.Rows

            Return dc

        End Function

        '--------------------------------------------------
        '機能:業務マスターデータの集計日を集計用指示書noをもとに更新する
        ' 引数:
        '   in 集計用指示書no
        '   in 集計日
        '戻り値:
        '   True:更新成功
        '--------------------------------------------------
        Public Function UpDatet業務マスターFor集計日(ByVal 集計用指示書no As String, ByVal 集計日 As Date) As Boolean

            Dim sql As String = String.Empty
            UpDatet業務マスターFor集計日 = False
            Try

                sql &= "Update" & System.Environment.NewLine
                sql &= " 業務マスター" & System.Environment.NewLine
                sql &= "set" & System.Environment.NewLine
                ' 集計日 is formatted with the current culture's default date and time pattern, not
                ' yyyy-MM-dd, and PostgreSQL parses that text.
                sql &= String.Format(" 集計日= '{0}'", 集計日) & System.Environment.NewLine
                sql &= String.Format("where 集計用指示書no = '{0}'", EscapeSqlText(集計用指示書no)) & System.Environment.NewLine

                Dim da As New NpgsqlCommand(sql, Me._con)
                Dim ret As Integer = da.ExecuteNonQuery

                ' ExecuteNonQuery returns the number of rows an UPDATE changed, which is 0 or
                ' more. This test therefore passes even when no row has the 集計用指示書no, and every
                ' row sharing it is updated.
                If ret <> -1 Then
                    UpDatet業務マスターFor集計日 = True
                Else
                    Throw New ApplicationException("売上管理テーブル Update 失敗")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        '--------------------------------------------------
        '機能: 顧客担当者マスターを氏名昇順で取得する
        ' 引数:
        '   なし
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select顧客担当者マスターFor氏名昇順() As List(Of Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType)

            Dim sql As String = String.Empty
            sql &= "Select" & System.Environment.NewLine
            sql &= " 顧客担当者マスター.*" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 顧客担当者マスター" & System.Environment.NewLine
            sql &= "order by" & System.Environment.NewLine
            ' 氏名 != '' sorts non-empty names first, since true sorts above false in descending
            ' order, and then alphabetically. In descending order PostgreSQL puts NULL first, so
            ' names NULL, '', 'B', 'A' come back as NULL, 'A', 'B', ''.
            sql &= " 顧客担当者マスター.氏名 != '' desc" & System.Environment.NewLine
            sql &= ", 顧客担当者マスター.氏名 ASC"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            ' Each DataRow is copied into a new typed object, so the list no longer depends on the
            ' DataTable.
            Dim dc As New List(Of Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType)
            For Each dr As DataRow In dt.Rows

                Dim info As New Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType

                Dim sts As Boolean = False
                Dim int_obj_value As Integer = 0

                ' A value that does not parse leaves 担当者ID at 0, because TryParse writes 0 on
                ' failure. 顧客ID is assigned only after a successful parse and otherwise keeps its
                ' default.
                sts = Integer.TryParse(dr("担当者id").ToString, info.担当者ID)
                sts = Integer.TryParse(dr("顧客id").ToString, int_obj_value)
                If sts = True Then
                    info.顧客ID = int_obj_value
                End If

                ' A DataRow returns DBNull rather than Nothing for a NULL column, so these checks
                ' pass for every existing column, and DBNull.ToString turns NULL into an empty
                ' string. Each named column has to exist in the table, or the indexer throws
                ' ArgumentException.
                If Not dr("部署名") Is Nothing Then
                    info.部署名 = dr("部署名").ToString
                End If
                If Not dr("役職") Is Nothing Then
                    info.役職 = dr("役職").ToString
                End If
                If Not dr("氏名") Is Nothing Then
                    info.氏名 = dr("氏名").ToString
                End If
                If Not dr("シメイ") Is Nothing Then
                    info.シメイ = dr("シメイ").ToString
                End If
                If Not dr("電話番号") Is Nothing Then
                    info.電話番号 = dr("電話番号").ToString
                End If
                If Not dr("内線番号") Is Nothing Then
                    info.内線番号 = dr("内線番号").ToString
                End If
                If Not dr("fax番号") Is Nothing Then
                    info.FAX番号 = dr("fax番号").ToString
                End If
                If Not dr("電子メールアドレス") Is Nothing Then
                    info.電子メールアドレス = dr("電子メールアドレス").ToString
                End If
                If Not dr("備考") Is Nothing Then
                    info.備考 = dr("備考").ToString
                End If

                ' Rows are added in the query's sort order, so the list keeps the name order built
                ' above.
                dc.Add(info)

            Next

            Return dc

        End Function

        '--------------------------------------------------
        '機能: 顧客担当者マスター
        ' 引数:
        '   顧客ID
        '戻り値:
        '   検索結果
        '--------------------------------------------------
        Public Function Select顧客担当者マスターFor氏名昇順( _
            ByVal 顧客ID As Integer) As List(Of Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType)

            Dim sql As String = String.Empty
            sql &= "Select" & System.Environment.NewLine
            sql &= " 顧客担当者マスター.*" & System.Environment.NewLine
            sql &= "from" & System.Environment.NewLine
            sql &= " 顧客担当者マスター" & System.Environment.NewLine
            sql &= "where 1=1" & System.Environment.NewLine
            ' The Integer 顧客ID is quoted and cast by PostgreSQL; only this customer's contacts are
            ' listed.
            sql &= String.Format(" and	顧客担当者マスター.顧客ID = '{0}'", 顧客ID) & System.Environment.NewLine
            sql &= "order by" & System.Environment.NewLine
            ' Same ordering as the overload without arguments: a NULL 氏名 first, then non-empty
            ' names alphabetically, then empty ones.
            sql &= " 顧客担当者マスター.氏名 != '' desc" & System.Environment.NewLine
            sql &= ", 顧客担当者マスター.氏名 ASC"

            Dim da As New NpgsqlCommand(sql, Me._con)
            Dim adp As New NpgsqlDataAdapter(da)

            Dim dt As New DataTable
            adp.Fill(dt)

            Dim dc As New List(Of Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType)
            For Each dr As DataRow In dt.Rows

                Dim info As New Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType

                Dim sts As Boolean = False
                Dim int_obj_value As Integer = 0

                ' Same conversion as above: an unparsable 担当者id leaves 0, and 顧客ID is set only
                ' when its parse succeeds.
                sts = Integer.TryParse(dr("担当者id").ToString, info.担当者ID)
                sts = Integer.TryParse(dr("顧客id").ToString, int_obj_value)
                If sts = True Then
                    info.顧客ID = int_obj_value
                End If

                ' As above, DBNull values pass the Is Nothing test and become empty strings.
                If Not dr("部署名") Is Nothing Then
                    info.部署名 = dr("部署名").ToString
                End If
                If Not dr("役職") Is Nothing Then
                    info.役職 = dr("役職").ToString
                End If
                If Not dr("氏名") Is Nothing Then
                    info.氏名 = dr("氏名").ToString
                End If
                If Not dr("シメイ") Is Nothing Then
                    info.シメイ = dr("シメイ").ToString
                End If
                If Not dr("電話番号") Is Nothing Then
                    info.電話番号 = dr("電話番号").ToString
                End If
                If Not dr("内線番号") Is Nothing Then
                    info.内線番号 = dr("内線番号").ToString
                End If
                If Not dr("fax番号") Is Nothing Then
                    info.FAX番号 = dr("fax番号").ToString
                End If
                If Not dr("電子メールアドレス") Is Nothing Then
                    info.電子メールアドレス = dr("電子メールアドレス").ToString
                End If
                If Not dr("備考") Is Nothing Then
                    info.備考 = dr("備考").ToString
                End If

                ' The list keeps the query's order; an empty list means the customer has no
                ' contacts.
                dc.Add(info)

            Next

            Return dc

        End Function
    End Class
End Namespace
