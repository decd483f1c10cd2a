Imports CommonClassLib.Accessor.Csv
Imports CommonClassLib.Accessor.Csv.Datas
Imports CommonClassLib.WindowsFile

''' <summary>The Shift_JIS text file helpers and the CSV classes built on them, used as a caller would.</summary>
Public Class FileTests

    ''' <summary>
    ''' A CSV definition with three columns; the table read back has exactly these columns, in this
    ''' order.
    ''' </summary>
    Private Class 品目Csv
        Inherits CsvData
        Public Sub New(ByVal path As String)
            MyBase.New("品目", New FileControl(path))
        End Sub
        Protected Overrides Sub SetOriginalColumns(ByRef aMyColumns As DataColumnCollection)
            aMyColumns.Add("コード")
            aMyColumns.Add("品名")
            aMyColumns.Add("数量")
        End Sub
    End Class

    ''' <summary>
    ''' Turns each key/amount pair into one output row; a pair with no amount yields an empty cell.
    ''' </summary>
    Private Class 品目CsvAccessor
        Inherits CsvAccessor(Of KeyValuePair(Of String, Integer?))
        Public Sub New(ByVal data As CsvData)
            MyBase.New(data)
        End Sub
        Protected Overrides Function getDataRowForOutput(ByVal item As KeyValuePair(Of String, Integer?)) As DataRow
            Dim row As DataRow = CsvData.GetNewRow()
            row("コード") = item.Key
            row("品名") = StringCheckNullOrEmpty("部品" & item.Key)
            ' The test below shows that a Nothing written through NullableOfIntegerCheckNull reads
            ' back as an empty string.
            row("数量") = NullableOfIntegerCheckNull(item.Value)
            Return row
        End Function
    End Class

    Private Shared Function TempFile(ByVal ext As String) As String
        ' The N format gives 32 hex digits with no dashes, so each call yields a fresh file name
        ' in the temp folder.
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ext)
    End Function

    <Fact>
    Public Sub FileCreaterWritesShiftJisThatFileReaderReadsBack()
        Dim path As String = TempFile(".txt")
        Try
            ' Content already in the file lets the byte comparison below show that Create replaces
            ' the file rather than appending to it.
            IO.File.WriteAllText(path, "古い内容")
            Using writer As New FileCreater(New FileControl(path))
                writer.Create()
                writer.WriteLine("見積書 第1版")
                ' Half-width katakana takes one byte per character in Shift_JIS, whereas the kanji
                ' above take two.
                writer.WriteLine("ｶﾀｶﾅ")
            End Using
            ' Replaced, not appended, and two bytes per kanji.
            Assert.Equal(System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes("見積書 第1版" & Environment.NewLine & "ｶﾀｶﾅ" & Environment.NewLine), IO.File.ReadAllBytes(path))

            Using reader As New FileReader(New FileControl(path))
                reader.BeginRead()
                Assert.Equal("見積書 第1版", reader.ReadLine())
                Assert.Equal("ｶﾀｶﾅ", reader.ReadLine())
                ' ReadLine returns Nothing once both written lines have been read.
                Assert.Null(reader.ReadLine())
            End Using
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub CsvAccessorOutputIsReadBackByCsvData()
        Dim path As String = TempFile(".csv")
        Try
            Dim data As New 品目Csv(path)
            data.Create()
            Dim items As New List(Of KeyValuePair(Of String, Integer?)) From {
                New KeyValuePair(Of String, Integer?)("A01", 12),
                New KeyValuePair(Of String, Integer?)("A02", Nothing)}
            Call New 品目CsvAccessor(data).OutputCSV(items)
            Assert.True(data.CSVFile.IsCSVFile())

            Dim back As New 品目Csv(path)
            back.FromCSV()
            Dim table = CType(back.GetDataOf(Types.VirtualDataTableType.GetDataType.DataTable), DataTable)
            Assert.Equal({"コード", "品名", "数量"}, table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
            ' Every cell reads back as a string, so the amount 12 is compared as "12".
            Assert.Equal(New Object() {"A01", "部品A01", "12"}, table.Rows(0).ItemArray)
            Assert.Equal(New Object() {"A02", "部品A02", ""}, table.Rows(1).ItemArray)

            ' A quoted cell keeps its comma.
            IO.File.WriteAllText(path, "コード,品名" & vbCrLf & "B01,""ボルト,ナット""" & vbCrLf, System.Text.Encoding.GetEncoding("Shift_JIS"))
            ' The same instance is read again after the file changed on disk, so FromCSV must
            ' reread the file each time it is called.
            back.FromCSV()
            table = CType(back.GetDataOf(Types.VirtualDataTableType.GetDataType.DataTable), DataTable)
            Assert.Equal("ボルト,ナット", table.Rows(0)("品名"))
        Finally
            ' File.Delete does not throw when the file is missing, so this cleanup also works if
            ' the file was never created.
            IO.File.Delete(path)
        End Try
    End Sub

End Class
