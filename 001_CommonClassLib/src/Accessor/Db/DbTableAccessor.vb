' Turns key, order and field-value lists into SELECT, INSERT, UPDATE and DELETE statements for one
' table, then passes the text and a parameter list to an IDbAccessor. SELECT results go into the
' IDataSetControler through setData and are read back with _getData, so reads only return rows
' once a Select has run. The placeholder given at construction sets the marker form. ':' or '@'
' writes numbered names such as ':parameter2', and each number is that value's position in the
' parameter list; '?' writes bare positional markers. Exceptions are caught: selects return False
' and writes return -1.
Imports System.Text
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables

Namespace Accessor.Db
''' <summary>
''' T is the row type that the controller holds and that Insert flattens. A subclass supplies the
''' accessor, controller, table name and placeholder, plus the order used by SelectAll.
''' </summary>
Public MustInherit Class DbTableAccessor(Of T As ITableDataSet)

#Region "　Private"
    Private _accessor           As IDbAccessor = Nothing
    Private _controler          As IDataSetControler(Of T)
    Private _tableName          As String = String.Empty
    ''' <summary>
    ''' Named forms are ':' and '@', which produce markers such as ':parameter0'. The positional
    ''' form is '?'. This value also decides which keys _WritesNoMarker skips.
    ''' </summary>
    Private _placeHolder        As String = String.Empty
    ''' <summary>
    ''' Gives the ORDER BY list for SelectAll. No other method calls it.
    ''' </summary>
    Protected MustOverride Function SetOrderForSelectAll() As List(Of OrderParamType)

    ''' <summary>
    ''' True for a key that writes no positional marker (IN, IS NULL or IS NOT NULL in "?" style),
    ''' so it takes no place in the parameter list.
    ''' </summary>
    Private Function _WritesNoMarker(p As KeyParamType) As Boolean
        Return _placeHolder = "?" AndAlso (p.conditionPattern = KeyParamType.ConditionPatterns._IN OrElse p.conditionPattern = KeyParamType.ConditionPatterns._ISNULL OrElse p.conditionPattern = KeyParamType.ConditionPatterns._ISNOTNULL)
    End Function
#End Region

    ''' <summary>
    ''' The arguments are stored as given, with no checks. The table name is later written unquoted
    ''' into every statement, while field names are always double-quoted.
    ''' </summary>
    Protected Sub New(accessor As IDbAccessor, controler As IDataSetControler(Of T), tableName As String, placeHolder As String)
        _accessor = accessor
        _controler = controler
        _tableName = tableName
        _placeHolder = placeHolder
    End Sub

#Region "SELECT"
    ''' <summary>データセットの取得</summary>
    ''' <returns>データセットを返す</returns>
    Protected Function _getData() As List(Of T)
        ' Returns whatever the controller last received through setData. If several accessors
        ' share one controller, that can be the result of a Select on any of them.
        Return _controler.getData
    End Function

    ''' <summary>データセットの取得</summary>
    ''' <param name="index">行インデックス</param>
    ''' <returns>データセットを返す</returns>
    Protected Function _getData(index As Integer) As T
        Return _controler.getData(index)
    End Function

    ''' <summary>全件取得</summary>
    ''' <returns>成否</returns>
    Public Function SelectAll() As Boolean
        ' No key list is passed, so there is no WHERE and every row is fetched. This Catch only
        ' covers SetOrderForSelectAll, because Select catches its own exceptions.
        Try
            Dim _list As List(Of OrderParamType) = SetOrderForSelectAll()
            Return [Select](_list)
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>データの取得</summary>
    ''' <returns>成否</returns>
    Protected Function [Select]() As Boolean
        ' Both lists are Nothing, so the statement has neither WHERE nor ORDER BY.
        Dim keyParameters As List(Of KeyParamType) = Nothing
        Dim orderParameters As List(Of OrderParamType) = Nothing
        Return [Select](keyParameters, orderParameters)
    End Function
    ''' <summary>データの取得</summary>
    ''' <param name="keyParameters">条件パラメータ</param>
    ''' <returns>成否</returns>
    Protected Function [Select](keyParameters As List(Of KeyParamType)) As Boolean
        Dim orderParameters As List(Of OrderParamType) = Nothing
        Return [Select](keyParameters, orderParameters)
    End Function
    ''' <summary>データの取得</summary>
    ''' <param name="whereString">条件文字列</param>
    ''' <returns>成否</returns>
    Protected Function [Select](whereString As String) As Boolean
        Dim orderParameters As List(Of OrderParamType) = Nothing
        Return [Select](whereString, orderParameters)
    End Function
    ''' <summary>データの取得</summary>
    ''' <param name="orderParameters">ソート順パラメータ</param>
    ''' <returns>成否</returns>
    Protected Function [Select](orderParameters As List(Of OrderParamType)) As Boolean
        Dim keyParameters As List(Of KeyParamType) = Nothing
        Return [Select](keyParameters, orderParameters)
    End Function

    ''' <summary>データの取得</summary>
    ''' <param name="keyParameters">条件パラメータ</param>
    ''' <param name="orderParameters">ソート順パラメータ</param>
    ''' <returns>成否</returns>
    Protected Function [Select](keyParameters As List(Of KeyParamType), orderParameters As List(Of OrderParamType)) As Boolean
        ' Worked example, ':' style, with keys [a EQUAL, b IN with "1,2", c LIKE]. The text
        ' becomes: SELECT * FROM t WHERE 1=1 AND "a" = :parameter0 AND "b" in (1,2) AND "c" LIKE
        ' :parameter2. The parameter list holds all three keys, so :parameter2 refers to entry 2.
        ' In '?' style the same keys produce two ? markers and a two-entry list. An empty but
        ' non-null key list yields only WHERE 1=1, which matches every row.
        Try
            'SQL文生成
            Dim sql As New StringBuilder
            '　SELECT句
            sql.Append("SELECT *")
            '　FROM句
            sql.AppendFormat(" FROM {0}", _tableName)
            'WHERE条件句
            If keyParameters IsNot Nothing Then
                ' WHERE条件句末尾に余分な文字が無い事を保証する（ただの処理）
                sql.Append(" WHERE 1=1")

                'キーパラメータから生成する
                Dim paraArray As KeyParamType() = keyParameters.ToArray
                ' i is the key's position in keyParameters. Named markers use it directly, so
                ' marker N still points at list entry N when an IN or NULL-test key between them
                ' writes no marker.
                Dim i As Integer
                Dim valueString As String
                For i = 0 To paraArray.Length - 1
                    Dim para As KeyParamType = paraArray(i)
                    ' For IN, para.value goes into the statement text unchanged, so it must
                    ' already be a comma-separated list of SQL literals. In named style the key
                    ' still takes a position and is still added to the parameter list below.
                    If para.conditionPattern = KeyParamType.ConditionPatterns._IN Then
                        sql.AppendFormat(" AND ""{0}"" in ({1})", para.keyField.Name, para.value)
                    ElseIf para.conditionPattern = KeyParamType.ConditionPatterns._ISNULL Then
                        ' IS NULL and IS NOT NULL ignore para.value. In '?' style these keys get
                        ' no parameter entry.
                        sql.AppendFormat(" AND ""{0}"" is NULL", para.keyField.Name)
                    ElseIf para.conditionPattern = KeyParamType.ConditionPatterns._ISNOTNULL Then
                        sql.AppendFormat(" AND ""{0}"" is not NULL", para.keyField.Name)

                    Else
                        'パターン条件に応じたパラメータ設定
                        valueString = " "
                        ' Each comparison pattern matches exactly one of these assignments. The
                        ' extra blanks around each operator add to the spaces in the format
                        ' string, and SQL ignores them.
                        If para.conditionPattern = KeyParamType.ConditionPatterns._EQUAL Then valueString = " = "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._IS Then valueString = " IS "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._NOT_EQUAL Then valueString = "  <> "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._LIKE Then valueString = " LIKE "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._LESS Then valueString = " < "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._LESS_AND_EQUAL Then valueString = " <= "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._MORE Then valueString = " > "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._MORE_AND_EQUAL Then valueString = " >= "

                        'プレースホルダパラメータ数値化
                        Select Case _placeHolder
                            Case ":", "@"
                                ' Example: with '@', the key at index 3 writes "@parameter3".
                                sql.AppendFormat(" AND ""{0}"" {1} {2}parameter{3}", para.keyField.Name, valueString, _placeHolder, i)
                            Case "?"
                                ' Positional markers are matched to values by order alone, so the
                                ' parameter list below must skip exactly the keys that wrote no
                                ' marker here.
                                sql.AppendFormat(" AND ""{0}"" {1} ?", para.keyField.Name, valueString)
                        End Select
                    End If
                Next
            End If

            'orderキー
            If orderParameters IsNot Nothing Then
                ' If orderParameters is Nothing, the ORDER BY clause is left out entirely.
                sql.Append(" ORDER BY")
                Dim cnt As Integer = 0
                For Each p In orderParameters
                    ' A comma goes before every term except the first.
                    If cnt > 0 Then
                        sql.Append(" ,")
                    End If
                    ' Any pattern other than _ASC is written as DESC.
                    If p.orderPattern = OrderParamType.OrderPatterns._ASC Then
                        sql.AppendFormat(" ""{0}"" ASC", p.orderField.Name)

                    Else
                        sql.AppendFormat(" ""{0}"" DESC", p.orderField.Name)
                    End If
                    cnt += 1
                Next
            End If

            'パラメータコレクション化
            Dim parameters As New List(Of FieldValueType)
            '　キーパラメータから生成する
            If keyParameters IsNot Nothing Then
                ' Named style: one entry per key in list order, IN and NULL-test keys included, so
                ' positions stay aligned with the placeholder numbers. Positional style skips keys
                ' that write no marker.
                For Each p In keyParameters
                    If _WritesNoMarker(p) Then Continue For
                    parameters.Add(New FieldValueType(p.keyField, p.value))
                Next
            End If

            'Select命令実行
            _SelectBySql(sql.ToString, parameters)

            ' True only means nothing threw. An empty result still returns True.
            Return True
        Catch ex As Exception
            ' An exception here means setData was never reached, so the controller keeps its
            ' previous rows.
            Return False
        End Try
    End Function

    ''' <summary>データの取得</summary>
    ''' <param name="whereString">条件文字列</param>
    ''' <param name="orderParameters">ソート順パラメータ</param>
    ''' <returns>成否</returns>
    Protected Function [Select](whereString As String, orderParameters As List(Of OrderParamType)) As Boolean
        ' The where text is used verbatim and no parameters are bound, so any values in it must
        ' already be SQL literals. If whereString is Nothing, no WHERE is written.
        Try
            'SQL文生成
            Dim sql As New StringBuilder
            '　SELECT句
            sql.Append("SELECT *")
            '　FROM句
            sql.AppendFormat(" FROM {0}", _tableName)
            'WHERE条件句
            If whereString IsNot Nothing Then
                ' The caller's text follows WHERE unchanged. It may carry its own ORDER BY, as
                ' long as orderParameters is Nothing so that no second ORDER BY is appended.
                sql.AppendFormat(" WHERE {0}", whereString)
            End If

            'orderキー
            If orderParameters IsNot Nothing Then
                sql.Append(" ORDER BY")
                Dim cnt As Integer = 0
                For Each p In orderParameters
                    If cnt > 0 Then
                        sql.Append(" ,")
                    End If
                    If p.orderPattern = OrderParamType.OrderPatterns._ASC Then
                        sql.AppendFormat(" ""{0}"" ASC", p.orderField.Name)

                    Else
                        sql.AppendFormat(" ""{0}"" DESC", p.orderField.Name)
                    End If
                    cnt += 1
                Next
            End If

            'Select命令実行
            _SelectBySql(sql.ToString)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>SELECT命令実行</summary>
    ''' <param name="sql">SQL文字列</param>
    Private Sub _SelectBySql(sql As String)
        '取得したデータセットの保管
        _controler.setData(_accessor.SelectBySql(sql))
    End Sub
    ''' <summary>SELECT命令実行</summary>
    ''' <param name="sql">SQL文字列</param>
    ''' <param name="parameters">僞装プリペアードパラメータリスト</param>
    Private Sub _SelectBySql(sql As String, parameters As List(Of FieldValueType))
        ' The accessor's result goes straight to the controller. This is the only path by which
        ' parameterized selects fill the dataset.
        _controler.setData(_accessor.SelectBySql(sql, parameters))
    End Sub
#End Region

#Region "INSERT"
    ''' <summary>データの挿入</summary>
    '''	<param name="insertFields">補助項目</param>
    ''' <returns>影響を受けた行数</returns>
    Public Function Insert(insertFields As T) As Integer
        ' The order of ToFieldsValueList sets the order of columns, markers and parameters.
        Dim valueList = insertFields.ToFieldsValueList
        Return Insert(valueList)
    End Function
    ''' <summary>データの挿入</summary>
    '''	<param name="insertFields">補助項目</param>
    ''' <returns>影響を受けた行数</returns>
    Protected Function Insert(insertFields As List(Of FieldValueType)) As Integer
        ' Example, ':' style on PostgreSQL, with fields [oid, a, b]. The text becomes: INSERT INTO
        ' t( "a" , "b") VALUES ( :parameter1 , :parameter2). The parameter list is insertFields
        ' itself, with oid still at position 0, so each marker number equals its value's position.
        Try
            'SQL文生成
            Dim sql As New StringBuilder
            'テーブル名
            sql.AppendFormat("INSERT INTO {0}", _tableName)

            '　insertするフィールド数だけプレースホルダを自動生成する
            sql.Append("(")
            If insertFields IsNot Nothing Then
                Dim cnt As Integer = 0
                For Each field In insertFields
                    '　PostgreSQL の場合は、oidフィールドは除外する
                    If _accessor.GetType().Equals(GetType(PostgreSQLDbAccessor)) AndAlso field.field.Name.Equals("oid") Then
                        Continue For
                    Else
                        If cnt > 0 Then
                            sql.Append(" ,")
                        End If
                        sql.AppendFormat(" ""{0}""", field.field.Name)
                        cnt += 1
                    End If
                Next
            End If
            sql.Append(")")

            sql.Append(" VALUES ")
            sql.Append("(")
            If insertFields IsNot Nothing Then
                Dim cnt As Integer = 0
                Dim fieldArray As FieldValueType() = insertFields.ToArray
                ' Named markers use the field's index i in insertFields, not cnt. A skipped oid
                ' therefore leaves a gap in the numbering that mirrors its place in the unfiltered
                ' parameter list.
                For i = 0 To fieldArray.Length - 1
                    Dim field = fieldArray(i)
                    '　PostgreSQL の場合は、oidフィールドは除外する
                    If _accessor.GetType().Equals(GetType(PostgreSQLDbAccessor)) AndAlso field.field.Name.Equals("oid") Then
                        Continue For
                    Else
                        If cnt > 0 Then
                            sql.Append(" ,")
                        End If
                        'セットしているフィールドタイプに応じてプレースホルダを生成する
                        Select Case _placeHolder
                            Case ":", "@"
                                sql.AppendFormat(" {1}parameter{2}", field.field.Name, _placeHolder, i)
                            Case "?"
                                sql.Append(" ?")
                        End Select
                    End If
                    ' Only written columns reach this line, because Continue For jumps past it for
                    ' a skipped oid. cnt therefore only decides where commas go.
                    cnt += 1
                Next
            End If
            sql.Append(")")


            'パラメータの生成
            Dim parameters As List(Of FieldValueType) = insertFields

            '命令実行
            Return _ExecuteBySql(sql.ToString, parameters)
        Catch ex As Exception
            ' -1 separates a failure from a statement that ran and affected 0 rows.
            Return -1
        End Try
    End Function
#End Region

#Region "UPDATE"
    ''' <summary>データの更新</summary>
    ''' <param name="keyParameters">キーパラメータ</param>
    ''' <param name="updateFields">変更項目</param>
    ''' <returns>影響を受けた行数</returns>
    Protected Function Update(keyParameters As List(Of KeyParamType), updateFields As List(Of FieldValueType)) As Integer
        ' Example, ':' style, with update fields [a, b] and one EQUAL key k. The text becomes:
        ' UPDATE t SET "a" = :parameter0 , "b" = :parameter1 WHERE 1=1 AND "k" = :parameter2. The
        ' parameter list is then [a, b, k]. If keyParameters is Nothing, the update applies to
        ' every row.
        Try
            'SQL文生成
            Dim sql As New StringBuilder
            'テーブル名
            sql.AppendFormat("UPDATE {0}", _tableName)
            sql.Append(" SET ")
            '　updateするフィールド数だけプレースホルダを自動生成する
            Dim cnt As Integer = 0
            If updateFields IsNot Nothing Then
                For Each field In updateFields
                    '　PostgreSQL の場合は、oidフィールドは除外する
                    If _accessor.GetType().Equals(GetType(PostgreSQLDbAccessor)) AndAlso field.field.Name.Equals("oid") Then
                        Continue For
                    Else
                        If cnt > 0 Then
                            sql.Append(" ,")
                        End If
                        'セットしているフィールドタイプに応じてプレースホルダを生成する
                        Select Case _placeHolder
                            Case ":", "@"
                                ' SET markers are numbered by cnt rather than by loop position, so
                                ' they run 0..cnt-1 without gaps even when oid is skipped. This
                                ' matches the filtered parameter list built below.
                                sql.AppendFormat(" ""{0}"" = {1}parameter{2} ", field.field.Name, _placeHolder, cnt)
                            Case "?"
                                sql.AppendFormat(" ""{0}"" = ?", field.field.Name)
                        End Select
                        ' After the loop, cnt equals the number of SET columns written, and key
                        ' markers are numbered from there.
                        cnt += 1
                    End If
                Next
            End If

            'WHERE条件句
            If keyParameters IsNot Nothing Then
                ' WHERE条件句末尾に余分な文字が無い事を保証する（ただの処理）
                sql.Append(" WHERE 1=1")

                'キーパラメータから生成する
                Dim paraArray As KeyParamType() = keyParameters.ToArray
                Dim i As Integer
                Dim valueString As String
                For i = 0 To paraArray.Length - 1
                    Dim para As KeyParamType = paraArray(i)
                    If para.conditionPattern = KeyParamType.ConditionPatterns._IN Then
                        sql.AppendFormat(" AND ""{0}"" in ({1})", para.keyField.Name, para.value)
                    ElseIf para.conditionPattern = KeyParamType.ConditionPatterns._ISNULL Then
                        sql.AppendFormat(" AND ""{0}"" is NULL", para.keyField.Name)
                    ElseIf para.conditionPattern = KeyParamType.ConditionPatterns._ISNOTNULL Then
                        sql.AppendFormat(" AND ""{0}"" is not NULL", para.keyField.Name)
                    Else
                        'パターン条件に応じたパラメータ設定
                        valueString = " "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._EQUAL Then valueString = " = "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._IS Then valueString = " IS "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._NOT_EQUAL Then valueString = "  <> "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._LIKE Then valueString = " LIKE "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._LESS Then valueString = " < "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._LESS_AND_EQUAL Then valueString = " <= "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._MORE Then valueString = " > "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._MORE_AND_EQUAL Then valueString = " >= "

                        '　ここで、updateFieldsのカラム数を加えることが肝
                        Select Case _placeHolder
                            Case ":", "@"
                                ' Example: with 2 SET columns, the key at index 1 becomes
                                ' :parameter3, because 1 + 2 = 3.
                                sql.AppendFormat(" AND ""{0}"" {1} {2}parameter{3}", para.keyField.Name, valueString, _placeHolder, i + cnt)
                            Case "?"
                                sql.AppendFormat(" AND ""{0}"" {1} ?", para.keyField.Name, valueString)
                        End Select
                    End If
                Next
            End If


            'パラメータの生成
            Dim parameters As New List(Of FieldValueType)
            '　insert Field
            If updateFields IsNot Nothing Then
                ' This must drop oid exactly as the SET loop did, or every later value shifts one
                ' position away from its marker.
                For Each field In updateFields
                    '　PostgreSQL の場合は、oidフィールドは除外する
                    If _accessor.GetType().Equals(GetType(PostgreSQLDbAccessor)) AndAlso field.field.Name.Equals("oid") Then
                        Continue For
                    Else
                        parameters.Add(field)
                    End If
                Next
            End If
            '　keyField
            If keyParameters IsNot Nothing Then
                ' Key values are appended after the SET values, in the same order their WHERE
                ' markers were written.
                For Each p In keyParameters
                    If _WritesNoMarker(p) Then Continue For
                    parameters.Add(New FieldValueType(p.keyField, p.value))
                Next
            End If

            '命令実行
            Return _ExecuteBySql(sql.ToString, parameters)
        Catch ex As Exception
            ' -1 on any exception, including accessor failures.
            Return -1
        End Try
    End Function
#End Region

#Region "DELETE"
    ''' <summary>データの削除</summary>
    ''' <returns>影響を受けた行数</returns>
    Public Function DeleteAll() As Integer
        ' No key list is given, so no WHERE is written and every row in the table is deleted.
        Return [Delete]()
    End Function
    ''' <summary>データの削除</summary>
    ''' <returns>影響を受けた行数</returns>
    Protected Function [Delete]() As Integer
        ' A Nothing list means no WHERE clause.
        Dim parameters As List(Of KeyParamType) = Nothing
        Return [Delete](parameters)
    End Function

    ''' <summary>データの削除</summary>
    ''' <param name="keyParameters">キーパラメータ</param>
    ''' <returns>影響を受けた行数</returns>
    Protected Function [Delete](keyParameters As List(Of KeyParamType)) As Integer
        ' The WHERE clause is built the same way as in Select. An empty but non-null key list
        ' still deletes every row, because WHERE 1=1 matches them all.
        Try
            'SQL文生成
            Dim sql As New StringBuilder
            'テーブル名
            sql.AppendFormat("DELETE FROM {0}", _tableName)
            'WHERE条件句
            If keyParameters IsNot Nothing Then
                ' WHERE条件句末尾に余分な文字が無い事を保証する（ただの処理）
                sql.Append(" WHERE 1=1")

                'キーパラメータから生成する
                Dim paraArray As KeyParamType() = keyParameters.ToArray
                Dim i As Integer
                Dim valueString As String
                For i = 0 To paraArray.Length - 1
                    Dim para As KeyParamType = paraArray(i)
                    If para.conditionPattern = KeyParamType.ConditionPatterns._IN Then
                        sql.AppendFormat(" AND ""{0}"" in ({1})", para.keyField.Name, para.value)
                    ElseIf para.conditionPattern = KeyParamType.ConditionPatterns._ISNULL Then
                        sql.AppendFormat(" AND ""{0}"" is NULL", para.keyField.Name)
                    ElseIf para.conditionPattern = KeyParamType.ConditionPatterns._ISNOTNULL Then
                        sql.AppendFormat(" AND ""{0}"" is not NULL", para.keyField.Name)
                    Else
                        'パターン条件に応じたパラメータ設定
                        valueString = " "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._EQUAL Then valueString = " = "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._IS Then valueString = " IS "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._NOT_EQUAL Then valueString = "  <> "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._LIKE Then valueString = " LIKE "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._LESS Then valueString = " < "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._LESS_AND_EQUAL Then valueString = " <= "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._MORE Then valueString = " > "
                        If para.conditionPattern = KeyParamType.ConditionPatterns._MORE_AND_EQUAL Then valueString = " >= "

                        'プレースホルダパラメータ数値化
                        Select Case _placeHolder
                            Case ":", "@"
                                ' Named markers use the key's position in keyParameters, which is
                                ' also its position in the parameter list below.
                                sql.AppendFormat(" AND ""{0}"" {1} {2}parameter{3}", para.keyField.Name, valueString, _placeHolder, i)
                            Case "?"
                                sql.AppendFormat(" AND ""{0}"" {1} ?", para.keyField.Name, valueString)
                        End Select
                    End If
                Next
            End If

            'パラメータディクショナリ化
            Dim parameters As New List(Of FieldValueType)
            '　キーパラメータから生成する
            If keyParameters IsNot Nothing Then
                For Each p In keyParameters
                    If _WritesNoMarker(p) Then Continue For
                    parameters.Add(New FieldValueType(p.keyField, p.value))
                Next
            End If

            '命令実行
            Return _ExecuteBySql(sql.ToString, parameters)
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>データの削除</summary>
    ''' <param name="whereString">条件文字列</param>
    ''' <returns>影響を受けた行数</returns>
    Protected Function [Delete](whereString As String) As Integer
        ' The text is used verbatim with no bound parameters. If whereString is Nothing, every row
        ' is deleted.
        Try
            'SQL文生成
            Dim sql As New StringBuilder
            'テーブル名
            sql.AppendFormat("DELETE FROM {0}", _tableName)
            'WHERE条件句
            If whereString IsNot Nothing Then
                sql.AppendFormat(" WHERE {0}", whereString)
            End If

            '命令実行
            Return _ExecuteBySql(sql.ToString)
        Catch ex As Exception
            Return -1
        End Try
    End Function
#End Region

#Region "execute command"
    ''' <summary>SQL処理実行(INSERT/UPDATE/DELETE)</summary>
    ''' <param name="sql">SQL文字列</param>
    ''' <returns>影響を受けた行数</returns>
    Private Function _ExecuteBySql(sql As String) As Integer
        ' The accessor's affected-row count is returned unchanged.
        Return _accessor.ExcuteSql(sql)
    End Function
    ''' <summary>SQL処理実行(INSERT/UPDATE/DELETE)</summary>
    ''' <param name="sql">SQL文字列</param>
    ''' <param name="parameters">僞装プリペアードパラメータリスト</param>
    ''' <returns>影響を受けた行数</returns>
    Private Function _ExecuteBySql(sql As String, parameters As List(Of FieldValueType)) As Integer
        Return _accessor.ExcuteSql(sql, parameters)
    End Function
#End Region

End Class
End Namespace
