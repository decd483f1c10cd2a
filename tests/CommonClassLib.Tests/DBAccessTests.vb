Imports CommonClassLib.Initialize

''' <summary>The hand-written SQL of Db.DBAccess, on a customer of its own.</summary>
Public Class DBAccessTests

    ''' <summary>
    ''' Needs the database named in the shipped settings file to be reachable; the test works on a
    ''' customer code of its own, so the seed rows are not touched.
    ''' </summary>
    <Fact>
    Public Sub CustomerInsertUpdateDeleteKeepsJapaneseAndQuotes()
        Dim info As New InitializingInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Globals.InitFileName))
        info.Read()
        Dim db As New Db.DBAccess(info)
        ' The T prefix plus NewId gives a code such as T912345, which the first existence check
        ' expects to be absent.
        Dim code As String = "T" & TestDb.NewId()
        db.Connect()
        Try
            Assert.False(db.check顧客マスターFor得意先コード(code))
            Assert.True(db.Insert顧客マスター(code, "株式会社テスト", "カブシキガイシャテスト", "日本", "100-0001", "O'Neil様", "東京都千代田区", "", "", "", 1, "1", "0", "TEST", ""))
            Dim row = db.Select顧客マスターFor得意先コード(code)(0)
            Assert.Equal("株式会社テスト", row("会社名"))
            ' The apostrophe in O'Neil checks that quotes inside values survive the SQL round trip
            ' unchanged.
            Assert.Equal("O'Neil様", row("備考"))
            ' The generated id is read back here because Update and Delete are keyed on it as well
            ' as on the code.
            Dim id As Integer = CInt(row("顧客id"))

            Assert.True(db.Update顧客マスター(id, "有限会社テスト", "ユウゲンガイシャテスト", "日本", "100-0001", "", "大阪府", "", "", "", "1", code, "1", "0", "TEST", ""))
            Assert.Equal("有限会社テスト", db.Select顧客マスターFor顧客id(id.ToString())(0)("会社名"))

            Assert.True(db.Delete顧客マスター(id, code))
            Assert.False(db.check顧客マスターFor得意先コード(code))
        Finally
            ' Runs even when an assertion fails, so the connection is always released.
            db.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub SalesSlipWithNoEnteringUserIsInsertedAndUpdatedWithANullUser()
        Dim info As New InitializingInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Globals.InitFileName))
        info.Read()
        Dim db As New Db.DBAccess(info)
        db.Connect()
        Try
            ' The slip number comes from the table's NextVal query, so it does not collide with
            ' existing slips.
            Dim slip As Integer = db.Select売上管理テーブルFor伝票番NextVal()
            db.Insert売上管理テーブル(slip, "", 1, 1, Date.Today, Date.Today, Date.Today, "1", 1, 0, Nothing, 1, "", "", 1, 0, 0, Nothing, 1, 1)
            Assert.True(db.Update売上管理テーブル(slip, "", 1, 1, Date.Today, Date.Today, Date.Today, "1", 1, 0, Nothing, 1, "メモ", "", 1, 0, 0, Nothing, 1, 1))
            Dim row = db.Select売上管理テーブルFor伝票番号(slip)(0)
            Assert.Equal("メモ", row("メモ"))
            ' The user passed as Nothing is stored as a database NULL, which the DataRow returns
            ' as DBNull.Value rather than as an empty string.
            Assert.Equal(DBNull.Value, row("入力者"))
        Finally
            db.Disconnect()
        End Try
    End Sub

End Class
