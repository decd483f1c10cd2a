/*
 * Reads and writes 手配先マスター rows through 手配先マスターTableAccessor on the shared Accessor.Db.PostgreSQL
 * connection. GetData and GetDatas open that connection themselves and close it in finally, even
 * when a query fails. _GetDatas and InsertData use the connection as it is, so the caller must
 * connect before them and disconnect after. A false result or a -1 from the accessor is turned
 * into an exception naming the table.
 */
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using System.Collections.Generic;

namespace CommonProcessLib.Process
{
    /// <summary>
    /// 手配先プロセスクラス
    /// </summary>
    public class ArrangementsAhead
    {
        /// <summary>
        /// DBから、引数で指定された手配先IDの手配先情報を
        /// 格納した手配先Beanを取得する。
        /// ただし、手配先マスターは１つしか存在しない前提
        /// </summary>
        /// <param name="手配先ID">手配先マスターの手配先ID</param>
        /// <returns>手配先Bean</returns>
        public static 手配先マスターTableDataSetType GetData(string 手配先ID)
        {
            Accessor.Db.PostgreSQL.Connect();
            try
            {
                // 手配先Bean
                手配先マスターTableDataSetType work = new 手配先マスターTableDataSetType();
                手配先マスターTableAccessor 手配先マスターTableAccessor = new 手配先マスターTableAccessor(Accessor.Db.PostgreSQL);
                // False from SelectByKey throws, while a successful query with no rows falls
                // through to the count check.
                if (!手配先マスターTableAccessor.SelectByKey(手配先ID))
                {
                    throw new System.Exception(string.Format("{0}から手配先ID[{1}]の手配先情報取得に失敗しました。", "手配先マスター", 手配先ID));
                }
                // A key with no row returns a new, empty 手配先マスターTableDataSetType rather than null.
                // When several rows come back, only the first is returned.
                if (手配先マスターTableAccessor.getData().Count > 0)
                {
                    work = 手配先マスターTableAccessor.getData(0);
                }
                return work;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
            finally
            {
                Accessor.Db.PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// DBから、全ての手配先情報を格納した手配先Beanの一覧を取得する。
        /// </summary>
        /// <returns>手配先Beanの一覧</returns>
        public static List<手配先マスターTableDataSetType> GetDatas()
        {
            Accessor.Db.PostgreSQL.Connect();
            try
            {
                // 手配先Bean
                List<手配先マスターTableDataSetType> work = new List<手配先マスターTableDataSetType>();
                手配先マスターTableAccessor 手配先マスターTableAccessor = new 手配先マスターTableAccessor(Accessor.Db.PostgreSQL);
                if (!手配先マスターTableAccessor.SelectAll())
                {
                    throw new System.Exception(string.Format("{0}からの手配先情報取得に失敗しました。", "手配先マスター"));
                }
                // No rows gives an empty list, never null; otherwise the accessor's own list is
                // returned.
                if (手配先マスターTableAccessor.getData().Count > 0)
                {
                    work = 手配先マスターTableAccessor.getData();
                }
                return work;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
            finally
            {
                Accessor.Db.PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// DBから、全ての手配先情報を格納した手配先Beanの一覧を取得する。
        /// DBの接続・切断は呼出元で行う前提
        /// </summary>
        /// <returns>手配先Beanの一覧</returns>
        public static List<手配先マスターTableDataSetType> _GetDatas()
        {
            // Runs the same query as GetDatas but without Connect or Disconnect, so it can run
            // among other calls that share one open connection.
            try
            {
                // 手配先Bean
                List<手配先マスターTableDataSetType> work = new List<手配先マスターTableDataSetType>();
                手配先マスターTableAccessor 手配先マスターTableAccessor = new 手配先マスターTableAccessor(Accessor.Db.PostgreSQL);
                if (!手配先マスターTableAccessor.SelectAll())
                {
                    throw new System.Exception(string.Format("{0}からの手配先情報取得に失敗しました。", "手配先マスター"));
                }
                if (手配先マスターTableAccessor.getData().Count > 0)
                {
                    work = 手配先マスターTableAccessor.getData();
                }
                return work;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Returns false for null data without touching the database, throws when Insert reports
        /// -1, and returns true for any other count, 0 included. It does not connect, so
        /// Accessor.Db.PostgreSQL must already be open.
        /// </summary>
        public static bool InsertData(手配先マスターTableDataSetType data)
        {
            try
            {
                if (data == null) { return false; }
                手配先マスターTableAccessor 手配先マスターTableAccessor = new 手配先マスターTableAccessor(Accessor.Db.PostgreSQL);
                int resultcnt = 手配先マスターTableAccessor.Insert(data);
                if (resultcnt == -1)
                {
                    throw new System.Exception(string.Format("{0}から手配先情報の登録に失敗しました。", "手配先マスター"));
                }
                return true;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }
    }
}
