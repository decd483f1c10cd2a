' Writes a DataTable as CSV text through the FileCreater base class. WriteHeader writes one line
' of column names joined by commas, and WriteDetails writes one line for each row. A caller opens
' the file with Create, writes the header and then the details, and finishes with Complete, as
' CsvData.ToCSV does. Header names are written unchanged, while detail values containing a comma
' or double quote are quoted.
Namespace Accessor.Csv

    Friend Class CSVCreater
        Inherits CommonClassLib.WindowsFile.FileCreater

        Protected Friend Sub New(ByVal aCreateCSVFile As CommonClassLib.WindowsFile.FileControl)
            MyBase.New(aCreateCSVFile)
        End Sub

        ''' <summary>
        ''' Shadows hides any base member with the same name. A table with no columns writes
        ''' nothing, not even an empty line.
        ''' </summary>
        Protected Friend Overridable Shadows Sub WriteHeader(ByVal aTable As System.Data.DataTable)
            If aTable.Columns.Count = 0 Then Return

            Dim arrCells As ArrayList = New ArrayList
            Try
                Dim objColumn As System.Data.DataColumn = Nothing
                For Each objColumn In aTable.Columns
                    arrCells.Add(objColumn.ColumnName)
                Next

                Dim segments As String() = CType(arrCells.ToArray(GetType(String)), String())
                Dim csv As String = String.Join(",", segments)
                MyBase.WriteLine(csv)

            Catch ex As Exception
                Throw ex
            Finally
                arrCells = Nothing
            End Try

        End Sub

        Protected Friend Overridable Shadows Sub WriteDetails(ByVal aTable As System.Data.DataTable)
            If aTable.Rows.Count = 0 Then Return

            Dim objRecord As System.Data.DataRow = Nothing
            For Each objRecord In aTable.Rows
                Dim arrCells As ArrayList = New ArrayList
                Try
                    Dim objColumn As System.Data.DataColumn = Nothing
                    For Each objColumn In aTable.Columns
                        Dim oValue As Object = objRecord(objColumn.ColumnName)
                        ' DBNull and Nothing both become an empty cell, so a null value and an
                        ' empty string look the same in the file.
                        If IsDBNull(oValue) OrElse IsNothing(oValue) Then
                            arrCells.Add(String.Empty)
                        Else
                            Dim sValue As String = CStr(oValue)
                            ' A value containing a comma or quote gets its quotes doubled and the
                            ' whole value wrapped in quotes, so a"b is written as "a""b" and x,y
                            ' is written as "x,y".
                            If sValue.IndexOf(","c) >= 0 OrElse sValue.IndexOf(""""c) >= 0 Then
                                sValue = """" & sValue.Replace("""", """""") & """"
                            End If
                            arrCells.Add(sValue)
                        End If
                    Next

                    Dim segments As String() = CType(arrCells.ToArray(GetType(String)), String())
                    Dim csv As String = String.Join(",", segments)
                    MyBase.WriteLine(csv)

                Catch ex As Exception
                    Throw ex
                Finally
                    arrCells = Nothing
                End Try
            Next

        End Sub

    End Class

End Namespace
