/*
 * Looks up 工程マスター rows by integer 工程ID, or all of them, through 工程マスターTableAccessor on the shared
 * PostgreSQL connection. GetData and GetDatas connect and disconnect around their query. GetData2
 * runs the same key lookup without touching the connection, so it only works after a caller has
 * connected. Query failures become exceptions, and an ID that matches nothing yields an empty new
 * record rather than null.
 */
using System;
using System.Collections.Generic;
using CommonClassLib.Types;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals.Accessor.Db;

namespace CommonProcessLib.Process
{
    /// <summary>
    /// 工程マスター情報クラス
    /// </summary>
    public static class ProductionInfo
    {
        /// <summary>
        /// 工程マスターの工程情報を工程IDで取得
        /// </summary>
        /// <param name="工程ID">工程ID</param>
        /// <returns>工程情報</returns>
        public static 工程マスターTableDataSetType GetData(int 工程ID)
        {
            // Connect is outside the try, so if it fails the Disconnect in finally is not reached.
            PostgreSQL.Connect();
            try
            {
                工程マスターTableDataSetType Data = new 工程マスターTableDataSetType();

                工程マスターTableAccessor Accessor = new 工程マスターTableAccessor(PostgreSQL);
                if (Accessor.SelectByKey(工程ID) == false)
                {
                    // The message embeds the ID, e.g. 工程ID 5 appears as [5], to identify which
                    // lookup failed.
                    throw new Exception(string.Format("{0}から工程ID[{1}]の工程情報取得に失敗しました。", "工程マスター", 工程ID));
                }
                if (Accessor.getData().Count > 0)
                {
                    // Only the first row is used; with no rows the empty instance created above is
                    // returned.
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

        /// <summary>
        /// Same lookup as GetData but without Connect or Disconnect; the caller opens the shared
        /// connection before and closes it after, which lets several lookups run on one open
        /// connection.
        /// </summary>
        public static 工程マスターTableDataSetType GetData2(int 工程ID)
        {
            try
            {
                工程マスターTableDataSetType Data = new 工程マスターTableDataSetType();

                工程マスターTableAccessor Accessor = new 工程マスターTableAccessor(PostgreSQL);
                if (Accessor.SelectByKey(工程ID) == false)
                {
                    throw new Exception(string.Format("{0}から工程ID[{1}]の工程情報取得に失敗しました。", "工程マスター", 工程ID));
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
        }

        //2019.03.05　ADD 工程マスター取得メソッド追加
        /// <summary>
        /// 工程マスター情報取得メソッド
        /// </summary>
        /// <returns>工程情報</returns>
        public static List<工程マスターTableDataSetType> GetDatas()
        {
            PostgreSQL.Connect();
            try
            {
                List<工程マスターTableDataSetType> DataSet = new List<工程マスターTableDataSetType>();

                //工程マスターテーブルアクセサのメソッドでデータソースを取得
                工程マスターTableAccessor Accessor = new 工程マスターTableAccessor(PostgreSQL);
                //全データ取得
                if (Accessor.SelectAll() == false)
                {
                    throw new Exception(string.Format("{0}からの工程情報取得に失敗しました。", "工程マスター"));
                }
                if (Accessor.getData().Count > 0)
                {
                    DataSet = Accessor.getData();
                }
                return DataSet;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // Runs on success and on rethrow alike, so the connection is closed on both paths.
                PostgreSQL.Disconnect();
            }
        }
    }
}
