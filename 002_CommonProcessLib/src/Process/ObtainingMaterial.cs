/*
 * Reads and inserts 入手資料マスター rows through 入手資料マスターTableAccessor on the shared PostgreSQL object.
 * GetData and GetDatas wrap each query in Connect and a finally Disconnect. _GetDatas and
 * InsertData make no connection calls of their own, so they rely on the caller for the connection
 * state.
 */
using System;
using System.Collections.Generic;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals.Accessor.Db;
using CommonClassLib.Types.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Process
{
    public class ObtainingMaterial
    {
        /// <summary>
        /// 入手資料情報を1件取得する
        /// </summary>
        /// <returns></returns>
        public static 入手資料マスターTableDataSetType GetData(string 入手資料ID)
        {
            // PostgreSQLに再接続
            PostgreSQL.Connect();

            try
            {
                // A missing 入手資料ID does not throw; this default-constructed row is returned
                // instead, so callers must check its fields rather than test for null.
                入手資料マスターTableDataSetType data = new 入手資料マスターTableDataSetType();

                入手資料マスターTableAccessor table = new 入手資料マスターTableAccessor(PostgreSQL);

                // Only a false return from SelectByKey counts as failure; a successful query with
                // no rows falls through to the default row.
                if (true != table.SelectByKey(入手資料ID))
                {
                    throw new Exception(String.Format("{0}から入手資料ID[{1}]の入手資料情報取得に失敗しました。", 入手資料マスターTableAccessor.TABLE_NAME, 入手資料ID));
                }

                if (table.getData().Count > 0)
                {
                    // If more than one row comes back, only the first is returned.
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

        /// <summary>
        /// 全入手資料取得
        /// </summary>
        /// <returns></returns>
        public static List<入手資料マスターTableDataSetType> GetDatas()
        {
            // PostgreSQLに再接続
            PostgreSQL.Connect();

            try
            {
                // An empty table yields this new empty list, never null.
                List<入手資料マスターTableDataSetType> list = new List<入手資料マスターTableDataSetType>();

                入手資料マスターTableAccessor table = new 入手資料マスターTableAccessor(PostgreSQL);

                if (true != table.SelectAll())
                {
                    throw new Exception(String.Format("{0}からの入手資料情報取得に失敗しました。", 入手資料マスターTableAccessor.TABLE_NAME));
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
        /// 全入手資料取得（ＤＢのコネクションがなくてもＯＫ）
        /// </summary>
        /// <returns></returns>
        public static List<入手資料マスターTableDataSetType> _GetDatas()
        {
            try
            {
                List<入手資料マスターTableDataSetType> list = new List<入手資料マスターTableDataSetType>();

                // Runs the same query as GetDatas but without Connect and Disconnect, so the
                // caller's open connection is not closed here.
                入手資料マスターTableAccessor table = new 入手資料マスターTableAccessor(PostgreSQL);

                if (true != table.SelectAll())
                {
                    throw new Exception(String.Format("{0}からの入手資料情報取得に失敗しました。", 入手資料マスターTableAccessor.TABLE_NAME));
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
        }

        /// <summary>
        /// 入手資料情報新規登録処理
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public static bool InsertData(入手資料マスターTableDataSetType data)
        {
            try
            {
                // Null input returns false without touching the database; a -1 from Insert throws,
                // and any other result returns true.
                if (null == data)
                {
                    return false;
                }

                入手資料マスターTableAccessor Table = new 入手資料マスターTableAccessor(PostgreSQL);
                int result = Table.Insert(data);

                if (result == -1)
                {
                    throw new Exception(String.Format("{0}から入手資料情報の登録に失敗しました。", 入手資料マスターTableAccessor.TABLE_NAME));
                }

                return true;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}
