' Binds a DataTable to one CSV file. A subclass defines the columns, FromCSV replaces the held
' table with the file's contents, and ToCSV writes the held table back to the same FileControl. It
' relies on VirtualDataTableType's MyDataTable, Created and IsCreated members to track whether a
' table is loaded.
Imports CommonClassLib.WindowsFile
Imports CommonClassLib.Types

Namespace Accessor.Csv.Datas

    Public MustInherit Class CsvData
        Inherits Types.VirtualDataTableType


#Region "フィールド"

        ''' <summary>
        ''' The same file is used both for reading in FromCSV and for writing in ToCSV.
        ''' </summary>
        Private _CSVFile As FileControl = Nothing

#End Region

#Region "プロパティ"

        Public ReadOnly Property CSVFile() As FileControl
            Get
                Return _CSVFile
            End Get
        End Property

#End Region

#Region "関数"

        Public Sub New(ByVal aTableName As String, ByVal aCSVFile As FileControl)
            MyBase.New(aTableName)
            _CSVFile = aCSVFile
        End Sub

        ''' <summary>
        ''' Sealed so that every subclass gets an emptied collection before SetOriginalColumns adds
        ''' its own columns.
        ''' </summary>
        Protected NotOverridable Overrides Sub SetColumns(ByRef aMyColumns As System.Data.DataColumnCollection)
            With aMyColumns
                .Clear()
                'メンバー項目の設定
                SetOriginalColumns(aMyColumns)
            End With
        End Sub

        Protected MustOverride Sub SetOriginalColumns(ByRef aMyColumns As System.Data.DataColumnCollection)

        ''' <summary>
        ''' CSV読込み
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Sub FromCSV()
            '既存データのクリア
            If Me.IsCreated Then
                ' A loaded table is dropped first, so a failed read leaves no table instead of old
                ' data.
                MyDataTable = Nothing
                Created = False
            End If

            'データ読み込み
            Dim dt As New DataTable(TableName)
            Try
                'ヘッダ・データ行の読み込み
                Using aReader As New CSVReader(_CSVFile)
                    With dt
                        .Columns.Clear()
                        ' Columns for the loaded table come from the file's header line, not from
                        ' SetOriginalColumns.
                        aReader.ReadHeader(dt)
                        .Rows.Clear()
                        aReader.ReadDetails(dt)

                    End With

                    'データ行追加
                    Me.MyDataTable = dt
                    ' Created is set only after both the header and the detail reads succeed.
                    Me.Created = True
                End Using

            Catch ex As Exception
                Throw ex

            Finally
                dt = Nothing

            End Try
        End Sub

        ''' <summary>
        ''' CSV出力
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Sub ToCSV(ByVal aHeaderOutput As Boolean)

            ' Using disposes the writer even on error. Create runs before the IsCreated check, so
            ' with no table loaded the file is still created and then Complete runs.
            Using writer As New CSVCreater(_CSVFile)
                Try

                    With writer

                        'CSVファイル新規作成
                        .Create()


                        'ヘッダー行・データ行書き込み
                        If Me.IsCreated Then

                            If aHeaderOutput Then
                                .WriteHeader(MyDataTable)

                            End If

                            .WriteDetails(MyDataTable)

                        End If

                        '書き込み完了
                        .Complete()


                    End With

                Catch ex As Exception
                    Throw ex

                End Try

            End Using
        End Sub


#End Region


    End Class

End Namespace
