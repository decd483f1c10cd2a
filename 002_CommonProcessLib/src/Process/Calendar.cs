/*
 * Fetches カレンダー rows through カレンダーTableAccessor. Each method connects Accessor.Db.PostgreSQL on
 * entry and disconnects in finally, so the connection is closed whether the query succeeds or
 * throws. Both methods return an empty list when no rows match and turn a failed query into an
 * exception.
 */
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using System;
using System.Collections.Generic;

namespace CommonProcessLib.Process
{
    /// <summary>
    /// カレンダープロセスクラス
    /// </summary>
    public class Calendar
    {
        /// <summary>
        /// DBから、引数で指定されたべーすの日付の一ヶ月前／後の祝日以外の日付を返す。
        /// </summary>
        /// <param name="日付">日付</param>
        /// <param name="months">正なら一ヶ月後、負なら一ヶ月前</param>
        /// <returns>カレンダー情報のリスト</returns>
        public static List<カレンダーTableDataSetType> GetBeforAfterDaysHolidayExcept(DateTime 日付, int months)
        {
            // DB接続
            Accessor.Db.PostgreSQL.Connect();
            try
            {
                // カレンダー
                List<カレンダーTableDataSetType> work = new List<カレンダーTableDataSetType>();
                カレンダーTableAccessor カレンダーTableAccessor = new カレンダーTableAccessor(Accessor.Db.PostgreSQL);
                // No filtering happens here: the returned rows are whatever SelectByBeforAfterDays
                // selects for 日付 and months, both passed through unchanged.
                if (!カレンダーTableAccessor.SelectByBeforAfterDays(日付,months ))
                {
                    throw new System.Exception(string.Format("カレンダー情報取得に失敗しました。", "カレンダー"));
                }
                // An empty result returns the new empty list rather than null.
                if (カレンダーTableAccessor.getData().Count > 0)
                {
                    work = カレンダーTableAccessor.getData();
                }
                return work;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
            finally
            {
                // DB切断
                Accessor.Db.PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// DBから、全てのカレンダー情報を返す。
        /// </summary>
        /// <returns>カレンダー情報のリスト</returns>
        public static List<カレンダーTableDataSetType> GetDatas()
        {
            // DB接続
            Accessor.Db.PostgreSQL.Connect();
            try
            {
                // カレンダー
                List<カレンダーTableDataSetType> work = new List<カレンダーTableDataSetType>();
                カレンダーTableAccessor カレンダーTableAccessor = new カレンダーTableAccessor(Accessor.Db.PostgreSQL);
                // Reads the whole table in one query under the connection opened above.
                if (!カレンダーTableAccessor.SelectAll())
                {
                    throw new System.Exception(string.Format("{0}からのカレンダー情報取得に失敗しました。", "カレンダー"));
                }
                if (カレンダーTableAccessor.getData().Count > 0)
                {
                    work = カレンダーTableAccessor.getData();
                }
                return work;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
            finally
            {
                // DB切断
                Accessor.Db.PostgreSQL.Disconnect();
            }
        }
    }
}
