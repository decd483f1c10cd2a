Imports CommonClassLib.Accessor.Db.Tables.PostgreSQL
Imports CommonClassLib.Types.Db
Imports CommonClassLib.Types.Db.Tables.PostgreSQL

''' <summary>Table accessors against the database `business`, each test on rows of its own.</summary>
Public Class TableAccessorTests

    <Fact>
    Public Sub RoundTripOfOneRowWithJapaneseTextAndANullColumn()
        ' TestDb.Open also fills the shared globals, so accessors built on db use the same
        ' settings.
        Dim db = TestDb.Open()
        Try
            Dim id As String = "T" & TestDb.NewId()
            Dim table As New 色マスターTableAccessor(db)
            ' Insert returns the number of affected rows; the Nothing argument is the last-update
            ' time, which reads back below as an empty nullable.
            Assert.Equal(1, table.Insert(New 色マスターTableDataSetType(id, "試験用の藍色", "1", Nothing, 7)))

            Assert.True(table.SelectByKey(id, "1"))
            Dim row = table.getData(0)
            Assert.Equal("試験用の藍色", row.色名)
            Assert.False(row.最終更新日時.HasValue)
            Assert.Equal(7, row.最終更新者.Value)

            Dim changes As New List(Of FieldValueType) From {New FieldValueType(色マスターTableFieldsType.色名, "朱色（更新後）")}
            ' Only the listed field changes; UpdateByKey takes field/value pairs keyed by the
            ' table's field enumeration.
            Assert.Equal(1, table.UpdateByKey(id, changes))
            table.SelectByKey(id, "1")
            Assert.Equal("朱色（更新後）", table.getData(0).色名)

            Assert.Equal(1, table.DeleteByKey(id))
            ' SelectByKey still returns True after the delete, so its result reports that the
            ' query ran, not that rows were found; emptiness is checked through getData.
            Assert.True(table.SelectByKey(id, "1"))
            Assert.Empty(table.getData())
        Finally
            db.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub NullTestsAndOrderingInTheBuiltSql()
        Dim db = TestDb.Open()
        Dim customer As Integer = TestDb.NewId()
        ' NewId ranges from 900000 to 999998, so the second id at plus one stays at most 999999
        ' and differs from the first.
        Dim staffGone As Integer = TestDb.NewId(), staffHere As Integer = staffGone + 1
        Dim makers As New メーカーマスターTableAccessor(db)
        Dim staff As New 社員マスターTableAccessor(db)
        Try
            ' Same name twice, only one with a department: _ISNOTNULL keeps that one.
            makers.Insert(New メーカーマスターTableDataSetType(customer, "B", "日本精機", "開発部", Nothing, Nothing))
            makers.Insert(New メーカーマスターTableDataSetType(customer, "A", "日本精機", Nothing, Nothing, Nothing))
            makers.Insert(New メーカーマスターTableDataSetType(customer, "C", "アルプス工業", Nothing, Nothing, Nothing))
            Assert.True(makers.SelectByKeyName(customer, "日本精機"))
            Assert.Equal({"B"}, makers.getData().Select(Function(m) m.メーカーID))

            ' Ordered by メーカー名 ascending, not by the key.
            Assert.True(makers.SelectByKey(customer))
            Assert.Equal("アルプス工業", makers.getData(0).メーカー名)
            Assert.True(makers.SelectAll())
            Dim all = makers.getData().Where(Function(m) m.顧客ID = customer).Select(Function(m) m.メーカーID).ToList()
            ' SelectAll also orders by name, so among this customer's rows C (アルプス工業) comes ahead
            ' of the two 日本精機 rows.
            Assert.Equal("C", all(0))

            ' _ISNULL keeps staff with no leaving date.
            Dim gone As New 社員マスターTableDataSetType With {.社員ID = staffGone, .社員番号 = "G" & staffGone, .氏名 = "退社 太郎", .退社日 = New Date(2020, 3, 31)}
            Dim here As New 社員マスターTableDataSetType With {.社員ID = staffHere, .社員番号 = "H" & staffHere, .氏名 = "在籍 花子"}
            Assert.Equal(1, staff.Insert(gone))
            Assert.Equal(1, staff.Insert(here))
            Assert.True(staff.SelectAllWithout())
            Dim ids = staff.getData().Select(Function(s) s.社員ID).ToList()
            Assert.Contains(staffHere, ids)
            Assert.DoesNotContain(staffGone, ids)
        Finally
            ' Cleanup deletes only by the test's own keys; a single call removes all three maker
            ' rows of the customer.
            makers.DeleteByKey(customer)
            staff.DeleteByKey(staffGone)
            staff.DeleteByKey(staffHere)
            db.Disconnect()
        End Try
    End Sub

End Class
