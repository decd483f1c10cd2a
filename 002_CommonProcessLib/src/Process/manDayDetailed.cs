/*
 * Fetches a single 工数詳細マスター row through 工数詳細マスターTableAccessor, looked up either by 工数ID, NO3, NO4
 * and start time or by 工数詳細ID. GetDatasBy and GetDatasByWorkDetailID open the shared global
 * PostgreSQL connection and close it in finally. The variants ending in 2 run the same queries on
 * a connection the caller must already have open. All four return the first matching row, return
 * null when none matches, and throw an Exception when the select itself fails.
 */
using System;
using static CommonClassLib.Globals;
using CommonClassLib.Types;
using CommonClassLib.Types.Db;
using CommonClassLib.Types.Db.Tables;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Const.Db.Tables;
using CommonClassLib.Accessor.Db;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
namespace CommonProcessLib.Process
{
    /// <summary>
    /// 工数詳細マスター情報を取得するクラスです。
    /// </summary>
    public class manDayDetailed
    {
        #region static メソッド

        public static 工数詳細マスターTableDataSetType GetDatasBy(int 工数ID,int NO3, int NO4, DateTime 開始時間)
        {
            Accessor.Db.PostgreSQL.Connect();
            try
            {
                // Stays null unless a row comes back, so callers must test the result for null.
                工数詳細マスターTableDataSetType data = null;

				工数詳細マスターTableAccessor accessor = new 工数詳細マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);

                // SelectByKey2 takes all four values, but the error text names only 工数ID.
                if (!accessor.SelectByKey2(工数ID, NO3, NO4, 開始時間)) { throw new Exception(String.Format("{0}から工数ID[{1}]の業務詳細情報取得に失敗しました。", 工数詳細マスターTable.TableName, 工数ID)); }

                // When several rows match, only the first is returned.
                if (accessor.getData().Count > 0) { data = accessor.getData(0); }

                return data;
            }
            catch (Exception e)
            {
                throw e;
            }
            finally
            {
                // Runs on both success and failure, since Connect has already succeeded before the
                // try.
                CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
            }
        }
        /// <summary>
        /// Has no Connect or Disconnect, so several lookups can run on one connection that the
        /// caller keeps open.
        /// </summary>
        public static 工数詳細マスターTableDataSetType GetDatasBy2(int 工数ID, int NO3, int NO4, DateTime 開始時間)
        {
            try
            {
                工数詳細マスターTableDataSetType data = null;

                工数詳細マスターTableAccessor accessor = new 工数詳細マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);

                if (!accessor.SelectByKey2(工数ID, NO3, NO4, 開始時間)) { throw new Exception(String.Format("{0}から工数ID[{1}]の業務詳細情報取得に失敗しました。", 工数詳細マスターTable.TableName, 工数ID)); }

                if (accessor.getData().Count > 0) { data = accessor.getData(0); }

                return data;
            }
            catch (Exception e)
            {
                throw e;
            }
         }

        public static 工数詳細マスターTableDataSetType GetDatasByWorkDetailID(int 工数詳細ID)
        {
            Accessor.Db.PostgreSQL.Connect();
            try
            {
                工数詳細マスターTableDataSetType data = null;

                工数詳細マスターTableAccessor accessor = new 工数詳細マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);

                if (!accessor.SelectByKey(工数詳細ID)) { throw new Exception(String.Format("{0}から工数詳細ID[{1}]の業務詳細情報取得に失敗しました。", 工数詳細マスターTable.TableName, 工数詳細ID)); }

                if (accessor.getData().Count > 0) { data = accessor.getData(0); }

                return data;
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
        /// Runs the same lookup as GetDatasByWorkDetailID without opening or closing the
        /// connection.
        /// </summary>
        public static 工数詳細マスターTableDataSetType GetDatasByWorkDetailID2(int 工数詳細ID)
        {
            try
            {
                工数詳細マスターTableDataSetType data = null;

                工数詳細マスターTableAccessor accessor = new 工数詳細マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);

                if (!accessor.SelectByKey(工数詳細ID)) { throw new Exception(String.Format("{0}から工数詳細ID[{1}]の業務詳細情報取得に失敗しました。", 工数詳細マスターTable.TableName, 工数詳細ID)); }

                if (accessor.getData().Count > 0) { data = accessor.getData(0); }

                return data;
            }
            catch (Exception e)
            {
                throw e;
            }
        }
        #endregion
    }
}
