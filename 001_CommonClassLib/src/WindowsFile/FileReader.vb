' Reads text lines in Shift_JIS from the file of a FileControl. BeginRead opens the file, ReadLine
' is called until it returns Nothing at end of file, and EndRead or Dispose closes it. Calling
' ReadLine or EndRead before BeginRead throws NullReferenceException.
Imports System.IO
Imports System.Text

Namespace WindowsFile
Public Class FileReader
    Implements System.IDisposable

    Private MyFileStream As System.IO.FileStream = Nothing
    Private MyStreamReader As System.IO.StreamReader = Nothing

    Private _ReadFile As FileControl = Nothing
    Public ReadOnly Property ReadFile() As FileControl
        Get
            Return _ReadFile
        End Get
    End Property

    Private Opened As Boolean = False
    Public ReadOnly Property IsOpened() As Boolean
        Get
            Return Opened
        End Get
    End Property

    Public Sub New(ByVal aReadFile As FileControl)
        _ReadFile = aReadFile
        Opened = False
    End Sub

    Sub BeginRead()
        ' FileMode.Open throws if the file does not exist. This FileStream constructor shares the
        ' file for reading only, so other writers are refused while it is open.
        MyFileStream = New System.IO.FileStream(_ReadFile.FileName.Full, IO.FileMode.Open, IO.FileAccess.Read)
        MyStreamReader = New System.IO.StreamReader(MyFileStream, Encoding.GetEncoding("Shift_JIS"))
        Opened = True
    End Sub

    Public Overridable Function ReadLine() As String
        Return (MyStreamReader.ReadLine)
    End Function

    Public Sub EndRead()
        MyStreamReader.Close()
        MyStreamReader = Nothing

        MyFileStream.Close()
        MyFileStream = Nothing

        Opened = False
    End Sub

    ''' <summary>
    ''' Ends the read only when open, so a call after EndRead, or a second call, does nothing.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If (Opened = True) Then
            EndRead()
        End If
    End Sub

End Class
End Namespace
