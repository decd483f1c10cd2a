/*
 * Reads the system information record by selecting every row of システム情報マスター on the shared
 * PostgreSQL connection, which it opens and closes itself. It returns the first row, or an empty
 * new record when the table has none; any rows after the first are ignored.
 */
using System;
using CommonClassLib.Types;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals.Accessor.Db;

namespace CommonProcessLib.Process
{
    public class SystemInformationMaster
    {
        //システム情報取得
        public static システム情報マスターTableDataSetType GetData()
        {
            PostgreSQL.Connect();
            try
            {
                システム情報マスターTableDataSetType Data = new システム情報マスターTableDataSetType();

                システム情報マスターTableAccessor Accessor = new システム情報マスターTableAccessor(PostgreSQL);
                if (Accessor.SelectAll() == false)
                {
                    // Only a failed query throws; an empty table is not treated as an error.
                    throw new Exception(string.Format("{0}からの工程情報取得に失敗しました。", "システム情報マスター"));
                }
                if (Accessor.getData().Count > 0)
                {
                    Data = Accessor.getData(0);
                }
                return Data;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                PostgreSQL.Disconnect();
            }
        }
    }
}
