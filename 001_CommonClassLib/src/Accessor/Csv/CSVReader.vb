' Reads a CSV file into a DataTable through the FileReader base class. ReadHeader turns the first
' line into the table's columns. ReadDetails opens the file again, skips that first line, and adds
' one row for each remaining line, matching cells to columns by position. Each method closes any
' open read before BeginRead and calls EndRead in Finally, so every call starts over from the
' first line. SplitCSVString splits a line into cells for both methods.
Namespace Accessor.Csv

    Friend Class CSVReader
        Inherits CommonClassLib.WindowsFile.FileReader

        Protected Friend Sub New(ByVal aReadCSVFile As CommonClassLib.WindowsFile.FileControl)
            MyBase.New(aReadCSVFile)
        End Sub


        Protected Friend Overridable Overloads Sub ReadHeader(ByRef aTargetTable As System.Data.DataTable)
            ' An open read is ended first, so BeginRead starts again from the top instead of
            ' continuing mid-file.
            If IsOpened Then EndRead()

            'ヘッダー項目読み込み
            BeginRead()
            Try

                Try

                    Dim iHeadLine As String = MyBase.ReadLine
                    Dim csCellValues As String() = SplitCSVString(iHeadLine)

                    With aTargetTable
                        ' Existing columns are replaced by the header cells, each added as a
                        ' column with the default type. A repeated header name makes Columns.Add
                        ' throw; the exception still passes through EndRead.
                        .Columns.Clear()

                        Dim col As String = Nothing
                        ' A missing first line gives Nothing from SplitCSVString, which leaves the
                        ' table with no columns.
                        If Not IsNothing(csCellValues) Then
                            For Each col In csCellValues
                                .Columns.Add(New System.Data.DataColumn(col))
                            Next
                        End If

                    End With

                Catch ex As Exception
                    Throw ex
                End Try

            Finally
                EndRead()
            End Try

        End Sub

        Protected Friend Overridable Overloads Sub ReadDetails(ByRef aTargetTable As System.Data.DataTable)
            If IsOpened Then EndRead()

            'データ行読み込み
            BeginRead()
            Try


                Dim EOF As Boolean
                Dim rowCount As Integer
                Dim iLine As String

                Try

                    ' The header line is read and discarded because ReadHeader has already turned
                    ' it into columns.
                    MyBase.ReadLine()
                    ' ヘッダー行読み飛ばし
                    With aTargetTable
                        '値クリア
                        .Rows.Clear()

                        rowCount = 0
                        EOF = False
                        Do Until EOF
                            iLine = MyBase.ReadLine
                            rowCount += 1

                            ' Only a Nothing line ends the loop. An empty line splits into one
                            ' empty cell, so it still adds a row with the first column set to an
                            ' empty string.
                            If IsNothing(iLine) Then
                                EOF = True
                            Else
                                Dim str As String() = SplitCSVString(iLine)

                                'データ行追加

                                Dim dr As DataRow = .NewRow
                                Dim i As Integer = 0
                                For i = 0 To .Columns.Count - 1

                                    ' Cells beyond the column count are ignored, and columns with
                                    ' no cell keep DBNull. For example, with 3 columns the line
                                    ' a,b gives a, b and DBNull.
                                    If i <= (str.Length - 1) Then

                                        'データ行追加
                                        If IsNothing(str(i)) Then
                                            dr.Item(.Columns(i).ColumnName) = DBNull.Value
                                        Else
                                            dr.Item(.Columns(i).ColumnName) = str(i)
                                        End If

                                    End If

                                Next
                                .Rows.Add(dr)

                            End If

                        Loop

                    End With

                Catch ex As Exception
                    Throw ex
                End Try

            Finally
                EndRead()
            End Try

        End Sub

        ''' <summary>
        ''' Splits on commas that lie outside double quotes. ad flips at each quote character, and s
        ''' marks where the current cell starts. A cell that begins and ends with a quote loses only
        ''' those outer quotes. For example, a,"b,c",d gives the three cells a, b,c and d.
        ''' </summary>
        Protected Overridable Function SplitCSVString(ByVal aTargetValue As String) As String()
            ' 文字列の中にカンマが含まれている場合...CSVファイルを読み込む

            If IsNothing(aTargetValue) Then Return Nothing

            Dim iCellValue As ArrayList = New ArrayList

            Try
                Dim i As Integer
                Dim s As Integer = 0
                Dim ad As Boolean = False
                Dim cd As Char = Nothing

                For i = 0 To aTargetValue.Length - 1
                    cd = aTargetValue.Chars(i)

                    'データ区切りの時
                    If Not ad AndAlso cd = ","c Then
                        Dim cell As String = aTargetValue.Substring(s, i - s)

                        '前後に"があれば最初と最後の文字を取る
                        If cell.StartsWith("""") AndAlso cell.EndsWith("""") Then
                            iCellValue.Add(cell.Substring(1, cell.Length - 2))
                        Else
                            iCellValue.Add(cell)
                        End If
                        s = i + 1
                    ElseIf cd = """"c Then
                        '引用符の時
                        ad = Not ad

                    End If
                Next

                ' After the loop cd holds the last character (the Char default for an empty line),
                ' and i equals the length. A trailing comma adds one more empty cell, so a,b,
                ' gives a, b and an empty cell.
                If cd = ","c Then
                    '最後の文字がデータ区切り
                    '最後のデータは空文字列
                    iCellValue.Add(String.Empty)
                Else
                    '最後のデータを取り出す
                    Dim cell As String = aTargetValue.Substring(s, i - s)

                    '前後に"があれば最初と最後の文字を取る
                    If cell.StartsWith("""") AndAlso cell.EndsWith("""") Then
                        iCellValue.Add(cell.Substring(1, cell.Length - 2))
                    Else
                        iCellValue.Add(cell)
                    End If
                End If

                '配列にして返す
                Return CType(iCellValue.ToArray(GetType(String)), String())

            Catch ex As Exception
                Throw ex
            Finally
                iCellValue = Nothing
            End Try

        End Function

    End Class

End Namespace
