/*
 * Reads 作業マスター rows through 作業マスターTableAccessor on the shared PostgreSQL object, keyed either by
 * the pair 工程ID and 作業ID or by 工程ID alone. GetData, GetDatasBy and GetDatas connect first and
 * disconnect in finally. GetData2 runs the same pair lookup as GetData with no connection calls,
 * so the caller must have the shared connection open and is responsible for closing it. No method
 * here writes to the table.
 */
using System;
using System.Collections.Generic;
using static CommonClassLib.Globals.Accessor.Db;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Process
{
    public class WorkInfo
    {
        public static 作業マスターTableDataSetType GetData(int 工程ID, int 作業ID)
        {
            // PostgreSQLに再接続
            PostgreSQL.Connect();

            try
            {
                // A pair with no matching row returns this default object instead of null or an
                // exception.
                作業マスターTableDataSetType data = new 作業マスターTableDataSetType();

                作業マスターTableAccessor table = new 作業マスターTableAccessor(PostgreSQL);

                if (true != table.SelectByKey(工程ID, 作業ID))
                {
                    throw new Exception(String.Format("{0}から工程ID[{1}]と作業ID[{2}]の工程情報取得に失敗しました。", 作業マスターTableAccessor.TABLE_NAME, 工程ID, 作業ID));
                }

                if (table.getData().Count > 0)
                {
                    // Only the first matching row is kept.
                    data = table.getData(0);
                }

                return data;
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

        public static 作業マスターTableDataSetType GetData2(int 工程ID, int 作業ID)
        {
            try
            {

                作業マスターTableDataSetType data = new 作業マスターTableDataSetType();
                作業マスターTableAccessor table = new 作業マスターTableAccessor(PostgreSQL);

                // A false return throws with both IDs in the message; no finally block here calls
                // Disconnect, so the shared connection stays as the caller left it.
                if (true != table.SelectByKey(工程ID, 作業ID))
                {
                    throw new Exception(String.Format("{0}から工程ID[{1}]と作業ID[{2}]の工程情報取得に失敗しました。", 作業マスターTableAccessor.TABLE_NAME, 工程ID, 作業ID));
                }

                if (table.getData().Count > 0)
                {
                    data = table.getData(0);
                }

                return data;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 工程IDから作業リストを取得する。
        /// </summary>
        /// <param name="工程ID"></param>
        /// <returns></returns>
        public static List<作業マスターTableDataSetType> GetDatasBy(int 工程ID)
        {
            // PostgreSQLに再接続
            PostgreSQL.Connect();

            try
            {
                // An empty result returns this new empty list rather than null.
                List<作業マスターTableDataSetType> list = new List<作業マスターTableDataSetType>();
                作業マスターTableAccessor table = new 作業マスターTableAccessor(PostgreSQL);

                // SelectByKey is given only 工程ID here, so several rows that share that value can
                // come back together.
                if (true != table.SelectByKey(工程ID))
                {
                    throw new Exception(String.Format("{0}から工程ID[{1}]の工程情報取得に失敗しました。", 作業マスターTableAccessor.TABLE_NAME, 工程ID));
                }

                if (table.getData().Count > 0)
                {
                    list = table.getData();
                }

                return list;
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

        /// <summary>
        /// 全作業取得
        /// </summary>
        /// <returns></returns>
        public static List<作業マスターTableDataSetType> GetDatas()
        {
            // PostgreSQLに再接続
            PostgreSQL.Connect();

            try
            {
                List<作業マスターTableDataSetType> list = new List<作業マスターTableDataSetType>();

                作業マスターTableAccessor table = new 作業マスターTableAccessor(PostgreSQL);

                // SelectAll takes no key, so rows for every 工程ID are returned.
                if (true != table.SelectAll())
                {
                    throw new Exception(String.Format("{0}からの工程情報取得に失敗しました。", 作業マスターTableAccessor.TABLE_NAME));
                }

                if (table.getData().Count > 0)
                {
                    list = table.getData();
                }
                return list;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // Runs even when SelectAll fails and the exception is rethrown, so a failed read
                // still disconnects.
                PostgreSQL.Disconnect();
            }
        }
    }
}
