Imports CommonClassLib.Initialize

''' <summary>Sets up the shared globals from the shipped settings file, as a program does at start-up.</summary>
Friend Module TestDb

    Friend Function Open() As CommonClassLib.Accessor.Db.PostgreSQLDbAccessor
        Dim info As New InitializingInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Globals.InitFileName))
        info.Read()
        Globals.InitParam = info
        Globals.Accessor.Initialize(info)
        Globals.Accessor.Db.PostgreSQL.Connect()
        Return Globals.Accessor.Db.PostgreSQL
    End Function

    ''' <summary>A key no seed row uses.</summary>
    Friend Function NewId() As Integer
        Return 900000 + New Random().Next(99999)
    End Function

End Module
