/*
 * Reads 業務詳細マスター rows for one 業務ID, reads all rows of the 作業マスター table, and inserts or deletes
 * single 業務詳細マスター rows, all through accessors on the shared Db.PostgreSQL connection. The two read
 * methods connect before the query and disconnect in finally. InsertData and DeleteData do
 * neither, so the caller must open the connection first and may run several calls on it. A failed
 * select, or an accessor returning -1, becomes an Exception naming the table.
 */
using System;
using System.Collections.Generic;


namespace CommonProcessLib.Process
{
    /// <summary>
    /// 業務詳細マスターに関する情報を返すクラスです。
    /// </summary>
    public class WorkDetailMasterInfo
    {
        /// <summary>
        /// 指定した業務の業務詳細マスタ情報を返します。
        /// </summary>
        /// <param name="業務ID"></param>
        /// <returns></returns>
        public static List<CommonClassLib.Types.Db.Tables.PostgreSQL.業務詳細マスターTableDataSetType> GetDatasBy(int 業務ID)
        {
            CommonClassLib.Accessor.Db.Tables.PostgreSQL.業務詳細マスターTableAccessor 業務詳細マスターTableAccessor;
            List<CommonClassLib.Types.Db.Tables.PostgreSQL.業務詳細マスターTableDataSetType> 業務詳細マスターItems;

            CommonClassLib.Globals.Accessor.Db.PostgreSQL.Connect();
            try
            {
                業務詳細マスターItems = new List<CommonClassLib.Types.Db.Tables.PostgreSQL.業務詳細マスターTableDataSetType>();
                業務詳細マスターTableAccessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.業務詳細マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
                // Rows are selected by 業務ID; a false return from the select becomes an exception.
                if (!業務詳細マスターTableAccessor.SelectByWorkId(業務ID))
                {
                    throw new Exception(string.Format("{0}から業務ID[{1}]の業務詳細情報取得に失敗しました。", "業務詳細マスター", 業務ID));
                }

                // With no rows, the empty list is returned rather than null.
                if (業務詳細マスターTableAccessor.getData().Count > 0)
                {
                    業務詳細マスターItems = 業務詳細マスターTableAccessor.getData();
                }

                return 業務詳細マスターItems;
            }
            catch (Exception e)
            {
                throw e;
            }
            finally
            {
                CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
            }
        }


        /// <summary>
        /// Reads every row of the 作業マスター table, not 業務詳細マスター, with the same connect, select and
        /// disconnect pattern.
        /// </summary>
        public static List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業マスターTableDataSetType> GetDatas()
        {
            CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業マスターTableAccessor 作業マスターTableAccessor;
            List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業マスターTableDataSetType> 作業マスターItems;

            CommonClassLib.Globals.Accessor.Db.PostgreSQL.Connect();
            try
            {
                作業マスターItems = new List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業マスターTableDataSetType>();
                作業マスターTableAccessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
                if (!作業マスターTableAccessor.SelectAll())
                {
                    throw new Exception(string.Format("{0}からの工程情報取得に失敗しました。",
                        "作業マスター"));
                }

                if (作業マスターTableAccessor.getData().Count > 0)
                {
                    作業マスターItems = 作業マスターTableAccessor.getData();
                }

                return 作業マスターItems;
            }
            catch (Exception e)
            {
                throw e;
            }
            finally
            {
                CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 指定したテーブルから
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public static bool InsertData(CommonClassLib.Types.Db.Tables.PostgreSQL.業務詳細マスターTableDataSetType data)
        {
            CommonClassLib.Accessor.Db.Tables.PostgreSQL.業務詳細マスターTableAccessor 業務詳細マスターTableAccessor;

            try
            {
                // A null row returns false before any database call is made.
                if (data == null) { return false; }

                業務詳細マスターTableAccessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.業務詳細マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
                // Only -1 from Insert is treated as failure; any other value counts as success.
                int ret = 業務詳細マスターTableAccessor.Insert(data);
                if (ret == -1)
                {
                    throw new Exception(string.Format("{0}から業務詳細情報の登録に失敗しました。", "業務詳細マスター"));
                }

                return true;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// 指定したテーブルから
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public static bool DeleteData(int data)
        {
            CommonClassLib.Accessor.Db.Tables.PostgreSQL.業務詳細マスターTableAccessor 業務詳細マスターTableAccessor;

            try
            {
                業務詳細マスターTableAccessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.業務詳細マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
                // The int argument is passed as the key to DeleteByKey, and only -1 is treated as
                // failure, so zero rows deleted still returns true if the accessor returns 0 for
                // that.
                int ret = 業務詳細マスターTableAccessor.DeleteByKey(data);
                if (ret == -1)
                {
                    throw new Exception(string.Format("{0}から業務詳細情報の削除に失敗しました。", "業務詳細マスター"));
                }

                return true;
            }
            catch (Exception e)
            {
                throw e;
            }
        }
    }
}
