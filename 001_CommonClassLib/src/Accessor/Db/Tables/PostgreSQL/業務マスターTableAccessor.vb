Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 業務マスターテーブルのアクセサ
    ''' </summary>
    Public Class 業務マスターTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of 業務マスターTableDataSetType)
        ''' <summary>
        ''' Table name for the base accessor. No public copy is exposed in this class.
        ''' </summary>
        Private Const TARGET_TABLE_NAME As String = "業務マスター"
        ''' <summary>
        ''' Shared controller, created once for this type and reused by every instance.
        ''' </summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of 業務マスターTableDataSetType) = New 業務マスターDataSetControler()

        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' Passes the connection, controller and table name to the base. The methods below
            ' either build typed keys or hand raw condition text to Select.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub
        ''' <summary>
        ''' Selectの結果を取得する関数。
        ''' </summary>
        Public Overloads Function getData() As List(Of 業務マスターTableDataSetType)
            ' Returns the rows from whichever select ran last, whether built from keys or from
            ' condition text.
            Return _getData()
        End Function

        ''' <summary>
        ''' SelectAllで取得したデータセットより指定されたインデックスのデータを返します
        ''' </summary>
        ''' <param name="index">取得したいデータのインデックス</param>
        Public Overloads Function getData(ByVal index As Integer) As 業務マスターTableDataSetType
            ' Index into that latest result, in the order that select applied.
            Return _getData(index)
        End Function

        ''' <summary>
        ''' 指定するOrder句を返します
        ''' </summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)
            Dim orders As New List(Of OrderParamType)

            ' A full select orders by 業務ID ascending.
            orders.Add(New OrderParamType(業務マスターTableFieldsType.業務ID, OrderParamType.OrderPatterns._ASC))

            Return orders
        End Function

        '--------------------------------------------------------------
        'キーを引数として、Selectメソッドを実行する関数。
        'Public関数として用意しておく事となります。
        '--------------------------------------------------------------
        ''' <summary>
        ''' 業務マスターテーブルから、業務マスターを検索するメソッド
        ''' </summary>
        ''' <param name="業務ID">検索対象の業務ID</param>
        ''' <returns>検索した結果。マッチが存在する場合はTrue</returns>
        Public Function SelectByKey(ByVal 業務ID As Integer) As Boolean
            'キーの設定
            Dim keys As New List(Of KeyParamType)
            ' Equality key on the Integer 業務ID, handed to the base as a typed value.
            keys.Add(New KeyParamType(業務マスターTableFieldsType.業務ID, KeyParamType.ConditionPatterns._EQUAL, 業務ID))

            'Selectコマンドの実行
            Return [Select](keys)
        End Function

        ''' <summary>
        ''' 取得しているデータを一括更新する関数
        ''' </summary>
        Public Function UpdateByKey(ByVal 業務ID As Integer, ByVal updateDatas As List(Of FieldValueType)) As Integer
            'Keyを作成
            Dim keys As New List(Of KeyParamType)
            ' Same key as SelectByKey; updateDatas supplies the new column values and the base's
            ' Integer is returned.
            keys.Add(New KeyParamType(業務マスターTableFieldsType.業務ID, KeyParamType.ConditionPatterns._EQUAL, 業務ID))

            'update文実行
            Return Update(keys, updateDatas)
        End Function

        ''' <summary>
        ''' Delete文を実行する関数
        ''' </summary>
        Public Function DeleteByKey(ByVal 業務ID As Integer) As Integer
            Dim keys As New List(Of KeyParamType)
            ' Delete by the same 業務ID equality key.
            keys.Add(New KeyParamType(業務マスターTableFieldsType.業務ID, KeyParamType.ConditionPatterns._EQUAL, 業務ID))

            Return Delete(keys)
        End Function
        ''' <summary>
        ''' 入力日を引数としてSQL文を実行する関数
        ''' </summary>
        Public Function SelectByInputDay(ByVal 入力日 As DateTime) As Boolean

            'キーの設定
            Dim keys As New List(Of KeyParamType)
            ' Equality on a DateTime, so a row matches only if its stored 入力日 equals the passed
            ' value exactly, including any time part.
            keys.Add(New KeyParamType(業務マスターTableFieldsType.入力日, KeyParamType.ConditionPatterns._EQUAL, 入力日))

            'order by 指示書no ASC 
            Dim orders As New List(Of OrderParamType)
            ' Rows are ordered by 指示書NO, so entries for one input day come back grouped by
            ' instruction number.
            orders.Add(New OrderParamType(業務マスターTableFieldsType.指示書NO, OrderParamType.OrderPatterns._ASC))

            'Selectコマンドの実行
            Return [Select](keys, orders)
        End Function

        ''' <summary>
        ''' 指示書NOを条件としたSELECT文を実行する関数。
        ''' </summary>
        Public Function SelectByDirectionsNO(ByVal 指示書NO As String) As Boolean

            'キーの設定
            Dim keys As New List(Of KeyParamType)
            ' Typed equality on 指示書NO. Unlike the string-built queries below, no quoting is done
            ' here; the value goes to the base as a key.
            keys.Add(New KeyParamType(業務マスターTableFieldsType.指示書NO, KeyParamType.ConditionPatterns._EQUAL, 指示書NO))

            'Selectコマンドの実行
            Return [Select](keys)

        End Function

        ''' <summary>
        ''' 指示書NOを条件としたSELECT文を実行する関数。
        ''' </summary>
        ''' <remarks>日報登録時に利用</remarks>
        Public Function SelectByDirectionsNoForDailyReport(ByVal 指示書NO As String) As Boolean

            'キーの設定
            Dim condition As String = "集計用指示書no = '" & EscapeSqlLiteral(指示書NO) & "' "

            'ソート
            Dim orderBy As String = "ORDER BY 集計用指示書no DESC, jobname ASC"

            ' The condition ends with a space so that concatenating ORDER BY yields valid text.
            ' The string overload of Select receives the filter and the ordering as one string.
            Return [Select](condition & orderBy)

        End Function

        ''' <summary>
        ''' 指示書NOを条件としたSELECT文を実行する関数。
        ''' 作業が終了していない指示書のみ取得。
        ''' </summary>
        Public Function SelectByDirectionsNoForWrkPln(ByVal 指示書NO As String) As Boolean

            'キーの設定
            Dim condition As String = "集計用指示書no = '" & EscapeSqlLiteral(指示書NO) & "' AND (納入終了日 IS NULL OR 作業終了日 IS NULL) "


            'ソート
            Dim orderBy As String = "ORDER BY 集計用指示書no DESC, jobname ASC"

            ' The parentheses keep the OR inside the 集計用指示書no test. Without them, any row with a
            ' null 納入終了日 would match regardless of instruction number. A row is excluded only when
            ' both end dates are set.
            Return [Select](condition & orderBy)

        End Function

        ''' <summary>
        ''' 納入終了日、または作業終了日が空である指示書を引く関数
        ''' </summary>
        Public Function SelectByProgressData() As Boolean

            'キーの設定
            Dim condition As String = "作業終了日 IS NULL OR 納入終了日 IS NULL ORDER BY 最終納入日 ASC, 指示書no ASC"

            'Selectコマンドの実行
            Return [Select](condition)

        End Function

        ''' <summary>
        ''' 集計日が空である指示書を引く関数
        ''' </summary>
        Public Function SelectBySuumaryData(ByVal 集計開始日 As DateTime, ByVal 集計終了日 As DateTime, ByVal 集計日無しフラグ As Boolean) As Boolean

            'キーの設定
            Dim condition As String

            ' The flag chooses between two filters. False keeps rows summarized inside the date
            ' range plus rows never summarized; True keeps only rows never summarized.
            If 集計日無しフラグ = False Then

                ' Seven underscores in LIKE match exactly seven characters, so only 指示書no values
                ' of length seven qualify. Dates are compared as zero-padded yyyy/MM/dd text on
                ' both sides, and the invariant culture keeps '/' as the separator, so text order
                ' equals date order. ISNULL is PostgreSQL's shorthand for IS NULL.
                condition = "指示書no like '_______' AND ((TO_CHAR (集計日,'YYYY/MM/DD') >= '" & 集計開始日.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) & "' AND TO_CHAR (集計日,'YYYY/MM/DD') <= '" & 集計終了日.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) & "') OR 集計日 ISNULL) " & " ORDER BY 指示書no ASC"

            Else
                ' Same seven-character 指示書no filter, but restricted to rows with no 集計日 at all;
                ' the date arguments are ignored on this path.
                condition = "指示書no like '_______' AND (集計日 ISNULL)" & " ORDER BY 指示書no ASC"
            End If

            'Selectコマンドの実行
            Return [Select](condition)

        End Function

        ''' <summary>
        ''' LIKE '%' matches every non-null 指示書no, so this selects all rows except those whose 指示書no
        ''' is NULL.
        ''' </summary>
        Public Function SelectByNewDirectionData() As Boolean
            'キーの設定
            Dim condition As String = "指示書no like '%'"
            'Selectコマンドの実行
            Return [Select](condition)
        End Function
        ''' <summary>
        ''' 入力日を引数としてSELECT文を実行する関数
        ''' </summary>
        Public Function SelectByInputData(ByVal 開始日 As String, ByVal 終了日 As String) As Boolean
            'キーの設定
            Dim condition As String
            ' 開始日 and 終了日 are inserted as quoted text, so the database interprets their format;
            ' both bounds are inclusive. Escaping doubles any quote inside the text so the literal
            ' stays closed.
            condition = "入力日 >= '" & EscapeSqlLiteral(開始日) & "' AND 入力日 <= '" & EscapeSqlLiteral(終了日) & "'"
            'Selectコマンドの実行
            Return [Select](condition)
        End Function
        ''' <summary>
        ''' 指示書NOを条件としたSELECT文を実行する
        ''' </summary>
        Public Function SelectByDirectionNoData(ByVal 指示書NO As String) As Boolean
            'キーの設定
            Dim condition As String = "指示書no = '" & EscapeSqlLiteral(指示書NO) & "'"
            'Selectコマンドの実行
            Return [Select](condition)
        End Function

        ''' <summary>
        ''' Compares 指示書NO using the _LIKE pattern. This method adds no % or _ itself, so any
        ''' wildcard must already be in the argument.
        ''' </summary>
        Public Function SelectByLikeDirectionNoData(ByVal 指示書NO As String) As Boolean
            'キーの設定
            Dim keys As New List(Of KeyParamType)
            ' The pattern goes in as a typed key, not concatenated text, so no EscapeSqlLiteral
            ' call is needed here.
            keys.Add(New KeyParamType(業務マスターTableFieldsType.指示書NO, KeyParamType.ConditionPatterns._LIKE, 指示書NO))
            'Selectコマンドの実行
            Return [Select](keys)
        End Function

        ''' <summary>
        ''' SQL文字列リテラル内の引用符をエスケープする
        ''' </summary>
        Private Shared Function EscapeSqlLiteral(ByVal value As String) As String
            ' Nothing is returned as is. When concatenated with &, VB treats Nothing as an empty
            ' string, so the literal becomes ''.
            If value Is Nothing Then
                Return value
            End If
            ' Doubling each single quote keeps it inside the SQL literal; for example, A'B becomes
            ' A''B.
            Return value.Replace("'", "''")
        End Function

    End Class

    ''' <summary>
    ''' 業務マスターテーブルデータセットコントローラー
    ''' </summary>
    Friend Class 業務マスターDataSetControler
        Inherits DataSetControler(Of 業務マスターTableDataSetType)

        ''' <summary>
        ''' Empty constructor. The controller only binds DataSetControler to 業務マスターTableDataSetType.
        ''' </summary>
        Protected Friend Sub New()
        End Sub

    End Class

End Namespace
