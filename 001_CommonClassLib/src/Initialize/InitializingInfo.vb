Namespace Initialize

    ''' <summary>
    ''' The settings file read at start-up: plain "[Section]" lines and "Key=Value" lines (UTF-8).
    ''' Sections Postgres, Mode, NAS and Web fill the members of the same names; VERSION stands
    ''' before the first section.
    ''' </summary>
    Public Class InitializingInfo

        Public Class PostgresInfo
            Public IpAddress As String
            Public Port As Integer
            Public UserName As String
            Public Password As String
            Public DbName As String
        End Class

        Public Class ModeInfo
            Public AppMode As String
        End Class

        Public Class NASInfo
            Public GeneralAffairsPath As String
            Public ManagerFormatPath As String
            Public BillPath As String
        End Class

        Public Class WebInfo
            Public BaseURL As String
            Public LoginViewURL As String
            Public MenuViewURL As String
            Public MenuEstimatesURL As String
            Public QuotationListURL As String
            Public DummyURL As String
        End Class

        Private ReadOnly _path As String

        ''' <summary>
        ''' Not ReadOnly, so Read can set it from a VERSION line placed before any section header,
        ''' where the target is this object.
        ''' </summary>
        Public VERSION As String = String.Empty
        ''' <summary>
        ''' ReadOnly, as are the three below, so Read skips them via IsInitOnly and a stray key such
        ''' as Postgres= cannot replace the nested object.
        ''' </summary>
        Public ReadOnly Postgres As New PostgresInfo
        Public ReadOnly Mode As New ModeInfo
        Public ReadOnly NAS As New NASInfo
        Public ReadOnly Web As New WebInfo

        ''' <param name="path">設定ファイルのパス</param>
        Public Sub New(ByVal path As String)
            _path = path
        End Sub

        ''' <summary>
        ''' 設定ファイルを読み込む。ファイルが無い時は FileNotFoundException。
        ''' </summary>
        Public Sub Read()
            Dim section As String = String.Empty
            ' Lines are applied in order, so a key repeated within a section keeps its last value.
            For Each line As String In IO.File.ReadAllLines(_path, Text.Encoding.UTF8)
                line = line.Trim()
                If line = String.Empty OrElse line.StartsWith(";") OrElse line.StartsWith("#") Then Continue For
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    ' E.g. "[Postgres]" gives Postgres; a section not matched below leaves target
                    ' as Me, so its keys reach only top-level fields.
                    section = line.Substring(1, line.Length - 2)
                    Continue For
                End If
                ' Split at the first equals sign, so "Password=a=b" gives key Password and value
                ' a=b.
                Dim pos As Integer = line.IndexOf("="c)
                If pos < 0 Then Continue For
                Dim target As Object = Me
                Select Case section
                    Case "Postgres" : target = Postgres
                    Case "Mode" : target = Mode
                    Case "NAS" : target = NAS
                    Case "Web" : target = Web
                End Select
                ' GetField needs the exact public field name; an unknown key yields Nothing and
                ' the line is ignored.
                Dim member As Reflection.FieldInfo = target.GetType().GetField(line.Substring(0, pos).Trim())
                If member IsNot Nothing AndAlso Not member.IsInitOnly Then
                    ' ChangeType turns the trimmed text into the field's type, so "Port = 5432"
                    ' becomes Integer 5432; text that cannot convert throws.
                    member.SetValue(target, Convert.ChangeType(line.Substring(pos + 1).Trim(), member.FieldType))
                End If
            Next
        End Sub

    End Class

End Namespace
