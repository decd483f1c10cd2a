/*
 * Reads the 集計日マスター table through the shared Globals PostgreSQL accessor, connecting it at the
 * start of each method and disconnecting it in finally. GetData keeps the first row of the
 * accessor's max-FY select, and GetDataBySection returns every row the accessor selects for one
 * FY. A failed select raises an Exception, while an empty result yields a new empty entity or list
 * rather than null.
 */
using System;
using System.Collections.Generic;

namespace CommonProcessLib.Process
{
    public class SuumaryDay
    {
        /// <summary>
        /// 集計日取得(スタティックメソッド)
        /// </summary>
        /// <returns>CommonClassLib.Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType</returns>
        public static  CommonClassLib.Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType GetData()
        {
            // Connect sits before the try, so a failure here skips the finally's Disconnect.
            CommonClassLib.Globals.Accessor.Db.PostgreSQL.Connect();
            try
            {
                CommonClassLib.Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType suumarydata = new CommonClassLib.Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType();
                CommonClassLib.Accessor.Db.Tables.PostgreSQL.集計日マスターTableAccessor Accessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.集計日マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
                if (!Accessor.SelectByMaxFY())
                {
                    // The format string has no placeholders, so String.Format ignores both extra
                    // arguments and the message is the fixed text alone.
                    string msg = String.Format("集計日情報取得に失敗しました。", "集計日マスター", "");
                    throw new Exception(msg);
                }
                if (Accessor.getData().Count > 0)
                {
                    // Only row 0 of the result is kept. With no rows, the default-constructed
                    // entity from above is returned.
                    suumarydata = Accessor.getData(0);
                }
                return suumarydata;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 指定年度の集計日情報取得
        /// </summary>
        /// <param name="FY">年度</param>
        /// <returns>集計日マスターデータ</returns>
        public static List<CommonClassLib.Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType> GetDataBySection(int FY)
        {
            CommonClassLib.Globals.Accessor.Db.PostgreSQL.Connect();
            try
            {
                List<CommonClassLib.Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType> suumarydatas = new List<CommonClassLib.Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType>();
                CommonClassLib.Accessor.Db.Tables.PostgreSQL.集計日マスターTableAccessor Accessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.集計日マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
                if (!Accessor.SelectByKey(FY))
                {
                    string msg = String.Format("集計日情報取得に失敗しました。", "集計日マスター", "");
                    throw new Exception(msg);
                }
                if (Accessor.getData().Count > 0)
                {
                    // Returns the list the accessor hands back from getData(). When that list is
                    // empty, the new list created above is returned instead.
                    suumarydatas = Accessor.getData();
                }
                return suumarydatas;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
            }
        }
    }
}
