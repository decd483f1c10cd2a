/*
 * Runs the process classes against the database configured by TestSupport.InitGlobals. The tests
 * cover a byte-wise substring, reading a staff member, and inserting, updating, reading and
 * removing a client row under a fresh key.
 */
using System.Linq;
using CommonClassLib;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using CommonClassLib.Types.Db;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonProcessLib.Process;
using Xunit;

namespace CommonProcessLib.Tests
{
    /// <summary>Process classes reading and writing through the shared globals against the database `business`.</summary>
    public class ProcessTests
    {
        [Fact]
        public void MidByteCutsFromTheStartByteEvenWhenTheLengthCoversTheWholeText()
        {
            // あ fills bytes 1 and 2, so byte 3 starts at い. The six bytes asked for exceed the
            // four that are left, and the rest of the text is returned.
            Assert.Equal("いう", StringOperation.MidByte("あいう", 3, 6));
        }

        [Fact]
        public void StaffInfoReadsTheStaffMemberWithItsInfoRow()
        {
            TestSupport.InitGlobals();
            var staff = StaffInfo.GetData(1);
            Assert.Equal(1, staff.Get社員().社員ID);
            Assert.False(string.IsNullOrEmpty(staff.Get社員().氏名));
            Assert.Equal(1, staff.Get社員情報().社員ID);
            // GetData must leave the connection it used closed.
            Assert.Equal(System.Data.ConnectionState.Closed, Globals.Accessor.Db.PostgreSQL.State());
        }

        [Fact]
        public void ClientInsertAndUpdateAsTheRegisterFormDoes()
        {
            TestSupport.InitGlobals();
            int id = TestSupport.NewId();
            var db = Globals.Accessor.Db.PostgreSQL;
            // Insert and update run inside an explicit connection. The reads below run after
            // Disconnect, so they rely on opening their own.
            db.Connect();
            try
            {
                Assert.True(Client.InsertData(new 顧客マスターTableDataSetType { 顧客ID = id, 会社名 = "株式会社テスト工業" }));
                var 取引区分 = new FieldType(顧客マスターTableFieldsType.取引区分.Name, FieldType.fieldTypes.Varchar, false, false, string.Empty);
                // Setting 取引区分 to "1" is what makes the client show up in GetDatasFor取引有り below.
                Assert.True(Client.UpdateData(id, new FieldValueType(取引区分, "1")));
            }
            finally { db.Disconnect(); }

            try
            {
                Assert.Equal("株式会社テスト工業", Client.GetData(id).Get顧客().会社名);
                Assert.Contains(id, Client.GetDatasFor取引有り().Select(c => c.顧客ID));
            }
            finally
            {
                db.Connect();
                // The row is deleted by key in finally, so a failed assertion still leaves no test
                // client behind.
                new 顧客マスターTableAccessor(db).DeleteByKey(id);
                db.Disconnect();
            }
        }
    }
}
