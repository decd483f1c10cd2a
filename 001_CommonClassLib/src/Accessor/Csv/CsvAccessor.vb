' Generic base for writing a list of items of type T to a CSV file. A subclass turns each item
' into a DataRow in getDataRowForOutput. OutputCSV adds those rows to the CsvData given to the
' constructor and then writes the whole table with a header line. The protected helpers turn
' nullable values and strings into cell text, with a missing value becoming an empty string.
Imports CommonClassLib.Accessor.Csv.Datas
Imports CommonClassLib.Types.Db.Tables
Imports CommonClassLib.Accessor.Db
Imports System.Runtime.CompilerServices
Imports Npgsql

Namespace Accessor.Csv
    ''' <summary>
    ''' CSV出力インターフェース
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class CsvAccessor(Of T)

#Region "フィールド"

        ''' <summary>
        ''' Set once by the constructor. It owns the target file and the table that OutputCSV fills.
        ''' </summary>
        Protected _CsvData As CsvData

#End Region

#Region "プロパティ"

        Public ReadOnly Property CsvData() As CsvData
            Get
                Return _CsvData
            End Get
        End Property
#End Region

#Region "関数"

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="csvData">CSVデータ</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal csvData As CsvData)
            _CsvData = csvData
        End Sub

        ''' <summary>
        ''' Null(または0バイトのStr)なNullable(Of int)を0バイトStrとし、
        ''' Nullでないならそのまま返す
        ''' </summary>
        ''' <param name="target">null置換対象</param>
        ''' <returns>結果</returns>
        ''' <remarks></remarks>
        Protected Function NullableOfIntegerCheckNull(ByVal target As Nullable(Of Integer)) As String

            Dim res As String = Nothing

            If Not target.HasValue Then
                res = String.Empty
            Else
                ' res is a String, so the Integer goes through VB's implicit conversion to text;
                ' 42 becomes "42".
                res = CType(target, Integer)
            End If
            Return res

        End Function

        ''' <summary>
        ''' Null(または0バイトのStr)なNullable(Of Decimal)を0バイトStrとし、
        ''' Nullでないならそのまま返す
        ''' </summary>
        ''' <param name="target">null置換対象</param>
        ''' <returns>結果</returns>
        ''' <remarks></remarks>
        Public Shared Function NullableOfDoubleCheckNull(ByVal target As Nullable(Of Double)) As String

            Dim res As String = Nothing

            If Not target.HasValue Then
                res = String.Empty
            Else
                ' This helper is Shared, unlike the others, so it can be called without an
                ' instance. The Double becomes text by implicit conversion.
                res = CType(target, Double)
            End If
            Return res

        End Function

        ''' <summary>
        ''' Null(または0バイトのStr)なstringを0バイトStrとし、
        ''' Nullでないならそのまま返す
        ''' </summary>
        ''' <param name="target">null置換対象</param>
        ''' <returns>結果</returns>
        ''' <remarks></remarks>
        Protected Function StringCheckNullOrEmpty(ByVal target As String) As String

            Dim res As String = Nothing

            ' Both Nothing and an empty string give String.Empty, so this helper never returns
            ' Nothing.
            If String.IsNullOrEmpty(target) Then
                res = String.Empty
            Else
                res = target
            End If
            Return res

        End Function

        ''' <summary>
        ''' Null(または0バイトのStr)なNullable(Of DateTiem)を0バイトStrとし、
        ''' Nullでないならそのまま返す
        ''' </summary>
        ''' <param name="target">null置換対象</param>
        ''' <returns>結果</returns>
        ''' <remarks></remarks>
        Protected Function NullableOfDateTimeCheckNull(ByVal target As Nullable(Of DateTime)) As String

            Dim res As String = Nothing

            If Not target.HasValue Then
                res = String.Empty
            Else
                ' In this custom format the slash and colon are the culture's date and time
                ' separators, and HH is the 24-hour clock.
                res = target.Value.ToString("yyyy/MM/dd HH:mm:ss")
            End If
            Return res

        End Function

        ''' <summary>
        ''' CSV出力
        ''' </summary>
        ''' <param name="outputDatas"></param>
        ''' <remarks></remarks>
        Public Sub OutputCSV(ByVal outputDatas As List(Of T))

            Try

                ' A Nothing list writes nothing and leaves the file alone. An empty list still
                ' reaches ToCSV, which calls Create on the file.
                If outputDatas Is Nothing Then Return

                With _CsvData

                    ' OutputCSV does not clear the table first, so each row is added to whatever
                    ' the table already holds.
                    For Each outputData As T In outputDatas

                        'データの追加
                        .AddRow(getDataRowForOutput(outputData))

                    Next

                    ' True asks ToCSV to write the column names as the first line before the rows.
                    .ToCSV(True)

                End With


            Catch ex As Exception
                Throw ex
            Finally

            End Try


        End Sub

        ''' <summary>
        ''' 引数データからCSV出力用のDataRow作成
        ''' </summary>
        ''' <param name="outputData">出力データ</param>
        ''' <returns>出力データ1行分のDataRow</returns>
        ''' <remarks></remarks>
        Protected MustOverride Function getDataRowForOutput(ByVal outputData As T) As DataRow

#End Region


    End Class

End Namespace
