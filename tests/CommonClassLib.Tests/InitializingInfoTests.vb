Imports CommonClassLib.Initialize
Imports Xunit

Public Class InitializingInfoTests

    ''' <summary>
    ''' Pins the values in the settings file copied beside the test assembly; changing that file's
    ''' database entries makes this test fail.
    ''' </summary>
    <Fact>
    Public Sub ReadsTheShippedSettingsFile()
        Dim info As New InitializingInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Globals.InitFileName))
        info.Read()
        Assert.Equal("127.0.0.1", info.Postgres.IpAddress)
        Assert.Equal(5432, info.Postgres.Port)
        Assert.Equal("business", info.Postgres.DbName)
        Assert.False(String.IsNullOrEmpty(info.VERSION))
        Assert.Contains("{0}", info.NAS.ManagerFormatPath)
    End Sub

End Class
