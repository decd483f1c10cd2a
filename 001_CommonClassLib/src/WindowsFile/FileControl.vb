' Wraps a file path given at construction. Full keeps the path as passed and Purity holds its name
' part. Create, Delete and Exists pass Full to System.IO.File.
Imports System.IO

Namespace WindowsFile
Public Class FileControl
    Public Structure FileNameType
        Public Full As String
        Public Purity As String
    End Structure

    Private _FileName As FileNameType = Nothing
    Public Overridable ReadOnly Property FileName() As FileNameType
        Get
            Return _FileName
        End Get
    End Property

    Public Sub New(ByVal aFileFullName As String)
        ' Only Nothing is refused; an empty string is accepted.
        If (IsNothing(aFileFullName) = True) Then
            Throw (New System.ArgumentNullException)
        End If

        _FileName.Full = aFileFullName
        ' Example: "data\list.csv" gives Purity "list.csv".
        _FileName.Purity = System.IO.Path.GetFileName(aFileFullName)
    End Sub

    Public Overridable Function Create() As System.IO.FileStream
        Return File.Create(_FileName.Full)
    End Function

    Public Overridable Sub Delete()
        File.Delete(_FileName.Full)
    End Sub

    Public Overridable Function Exists() As Boolean
        Return File.Exists(_FileName.Full)
    End Function


    Public Overridable Function IsCSVFile() As Boolean
        ' Upper-cased before the Like test, so "list.Csv" matches while "list.csv.bak" does not.
        Return (_FileName.Purity.ToUpper Like "*.CSV")
    End Function

    Public Overridable Function IsXMLFile() As Boolean
        Return (_FileName.Purity.ToUpper Like "*.XML")
    End Function

End Class
End Namespace
