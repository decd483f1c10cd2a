' Writes text lines in Shift_JIS to the file of a FileControl. Create must come first, then
' WriteLine any number of times, then Complete or Dispose. Calling WriteLine or Complete without
' an open writer throws NullReferenceException.
Imports System.IO
Imports System.Text

Namespace WindowsFile
Public Class FileCreater
    Implements System.IDisposable
    Private MyFileStream As System.IO.FileStream = Nothing
    Private MyStreamWriter As System.IO.StreamWriter = Nothing

    Private _CreateFile As FileControl = Nothing
    Public ReadOnly Property CreateFile() As FileControl
        Get
            Return _CreateFile
        End Get
    End Property

    Private Opened As Boolean = False
    Public ReadOnly Property IsOpened() As Boolean
        Get
            Return Opened
        End Get
    End Property

    Public Sub New(ByVal aCreateFile As FileControl)
        _CreateFile = aCreateFile
        Opened = False
    End Sub

    Sub Create()
        ' An existing file is deleted before the new one is created, so its old content is lost.
        If (_CreateFile.Exists = True) Then
            _CreateFile.Delete()
        End If
        MyFileStream = _CreateFile.Create
        MyStreamWriter = New StreamWriter(MyFileStream, Encoding.GetEncoding("Shift_JIS"))
        Opened = True
    End Sub

    Public Overridable Sub WriteLine(ByVal aValue As String)
        MyStreamWriter.WriteLine(aValue)
    End Sub

    Public Sub Complete()
        ' Closing the writer flushes buffered text and closes the stream too; the stream's own
        ' Close then has no further effect.
        MyStreamWriter.Close()
        MyStreamWriter = Nothing

        MyFileStream.Close()
        MyFileStream = Nothing

        Opened = False
    End Sub

    ''' <summary>
    ''' Completes only when open, so a call after Complete, or a second call, does nothing.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If (Opened = True) Then
            Complete()
        End If
    End Sub

End Class
End Namespace
