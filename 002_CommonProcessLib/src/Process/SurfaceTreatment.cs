/*
 * Reads and inserts 表面処理マスター rows through 表面処理マスターTableAccessor using the shared PostgreSQL
 * object. GetData and GetDatas open with Connect and reach Disconnect through finally, even when
 * the accessor call fails and an exception is raised. _GetDatas and InsertData issue no Connect or
 * Disconnect, so they depend on the connection state the caller has set and leave closing to the
 * caller.
 */
using System;
using System.Collections.Generic;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals.Accessor.Db;
using CommonClassLib.Types.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Process
{
    public class SurfaceTreatment
    {
        /// <summary>
        /// 表面処理情報を1件取得する
        /// </summary>
        /// <returns></returns>
        public static 表面処理マスターTableDataSetType GetData(string 表面処理ID)
        {
            // PostgreSQLに再接続
            PostgreSQL.Connect();

            try
            {
                // Returned as is when the key matches nothing, so an unknown 表面処理ID yields an
                // empty object rather than null or an exception.
                表面処理マスターTableDataSetType data = new 表面処理マスターTableDataSetType();

                表面処理マスターTableAccessor table = new 表面処理マスターTableAccessor(PostgreSQL);

                if (true != table.SelectByKey(表面処理ID))
                {
                    throw new Exception(String.Format("{0}から表面処理ID[{1}]の表面処理情報取得に失敗しました。", 表面処理マスターTableAccessor.TABLE_NAME, 表面処理ID));
                }

                if (table.getData().Count > 0)
                {
                    // If the key matched several rows, only the first is kept.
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
        /// 全表面処理取得
        /// </summary>
        /// <returns></returns>
        public static List<表面処理マスターTableDataSetType> GetDatas()
        {
            // PostgreSQLに再接続
            PostgreSQL.Connect();

            try
            {
                // Kept when SelectAll returns no rows, so the result is an empty list rather than
                // null.
                List<表面処理マスターTableDataSetType> list = new List<表面処理マスターTableDataSetType>();

                表面処理マスターTableAccessor Table = new 表面処理マスターTableAccessor(PostgreSQL);

                if (true != Table.SelectAll())
                {
                    throw new Exception(String.Format("{0}からの表面処理情報取得に失敗しました。", 表面処理マスターTableAccessor.TABLE_NAME));
                }

                if (Table.getData().Count > 0)
                {
                    list = Table.getData();
                }

                return list;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // PostgreSQLの接続を切る
                PostgreSQL.Disconnect();
            }
        }
        /// <summary>
        /// 全表面処理取得（ＤＢのコネクションがなくてもＯＫ）
        /// </summary>
        /// <returns></returns>
        public static List<表面処理マスターTableDataSetType> _GetDatas()
        {
            try
            {
                List<表面処理マスターTableDataSetType> list = new List<表面処理マスターTableDataSetType>();

                // Runs the same query as GetDatas, but the shared connection is neither opened nor
                // closed here.
                表面処理マスターTableAccessor Table = new 表面処理マスターTableAccessor(PostgreSQL);

                if (true != Table.SelectAll())
                {
                    throw new Exception(String.Format("{0}からの表面処理情報取得に失敗しました。", 表面処理マスターTableAccessor.TABLE_NAME));
                }

                if (Table.getData().Count > 0)
                {
                    list = Table.getData();
                }

                return list;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 表面処理情報新規登録処理
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public static bool InsertData(表面処理マスターTableDataSetType data)
        {
            try
            {
                // A null row returns false before any accessor is created.
                if (null == data)
                {
                    return false;
                }

                表面処理マスターTableAccessor Table = new 表面処理マスターTableAccessor(PostgreSQL);
                int result = Table.Insert(data);

                // -1 is the only Insert result treated as failure, and it becomes an exception
                // naming the table, so a false return can only mean null input.
                if (result == -1)
                {
                    throw new Exception(String.Format("{0}から表面処理情報の登録に失敗しました。", 表面処理マスターTableAccessor.TABLE_NAME));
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
