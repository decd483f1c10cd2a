/*
 * Builds StaffData objects by joining rows from 社員マスター and 社員情報マスター on 社員ID in code, with one
 * table accessor per query over the shared Accessor.Db.PostgreSQL connection. Each public method
 * connects at the start and disconnects in finally, so one call holds one connection for all of
 * its queries. A failed query from either accessor becomes an exception naming the table and key.
 * A query that succeeds with no rows leaves that part of the StaffData unset. GetDatas() loads
 * both tables whole and merges them in a dictionary, while the other list methods query 社員情報マスター
 * once per 社員マスター row.
 */
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonProcessLib.Types;
using System;
using System.Collections.Generic;

namespace CommonProcessLib.Process
{
    public static class StaffInfo
    {
        /// <summary>
        /// DBから、引数で指定された社員IDの社員情報を
        /// 格納した社員Bean（社員＋社員情報）を取得する。
        /// ただし、社員マスターは１つしか存在しない前提
        /// </summary>
        /// <param name="社員ID">社員マスターの社員ID</param>
        /// <returns>社員Bean（社員＋社員情報）</returns>
        public static StaffData GetData(int 社員ID)
        {
            Accessor.Db.PostgreSQL.Connect();
            try
            {
                // 社員Bean（社員＋社員情報）
                StaffData work = new StaffData();

                // 社員マスターから社員情報を取得
                社員マスターTableAccessor 社員マスターTableAccessor = new 社員マスターTableAccessor(Accessor.Db.PostgreSQL);
                // Both lookups use the same 社員ID. If one table has no row, the result comes back
                // with only the other part set, and with neither part set when both tables have
                // none.
                if (!社員マスターTableAccessor.SelectByKey(社員ID))
                {
                    throw new System.Exception(string.Format("{0}から社員ID[{1}]の社員情報取得に失敗しました。", "社員マスター", 社員ID));
                }
                if (社員マスターTableAccessor.getData().Count > 0)
                {
                    work.Set社員(社員マスターTableAccessor.getData(0));
                }

                // 社員情報マスターから社員情報を取得
                社員情報マスターTableAccessor 社員情報マスターTableAccessor = new 社員情報マスターTableAccessor(Accessor.Db.PostgreSQL);
                if (!社員情報マスターTableAccessor.SelectByKey(社員ID))
                {
                    throw new System.Exception(string.Format("{0}から社員ID[{1}]の社員情報取得に失敗しました。", "社員情報マスター", 社員ID));
                }
                if (社員情報マスターTableAccessor.getData().Count > 0)
                {
                    work.Set社員情報(社員情報マスターTableAccessor.getData(0));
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
        /// DBから、引数で指定された社員番号の社員情報を格納した社員Bean（社員＋社員情報）を取得する。
        /// 社員は全て返す。
        /// </summary>
        /// <param name="社員番号">社員番号</param>
        /// <returns>社員Bean（社員＋社員情報）のリスト</returns>
        public static List<StaffData> GetDatas(string 社員番号)
        {
            Accessor.Db.PostgreSQL.Connect();
            try
            {
                // 社員Bean
                List<StaffData> retWork = new List<StaffData>();
                社員マスターTableAccessor 社員マスターTableAccessor = new 社員マスターTableAccessor(Accessor.Db.PostgreSQL);
                // Several 社員マスター rows may share a 社員番号, and each becomes its own StaffData, in the
                // order the accessor returns them.
                if (!社員マスターTableAccessor.SelectBy社員番号(社員番号))
                {
                    throw new System.Exception(string.Format("{0}から社員番号[{1}]の社員情報取得に失敗しました。", "社員マスター", 社員番号));
                }
                // Runs one 社員情報マスター query per matched 社員マスター row, all over the connection opened
                // above. A failure on any row throws and discards the rows already built.
                foreach (社員マスターTableDataSetType work in 社員マスターTableAccessor.getData())
                {
                    StaffData staff = new StaffData();
                    staff.Set社員(work);
                    社員情報マスターTableAccessor 社員情報マスターTableAccessor = new 社員情報マスターTableAccessor(Accessor.Db.PostgreSQL);
                    if (!社員情報マスターTableAccessor.SelectByKey(work.社員ID))
                    {
                        throw new System.Exception(string.Format("{0}から社員ID[{1}]の社員情報取得に失敗しました。", "社員情報マスター", work.社員ID));
                    }
                    if (社員情報マスターTableAccessor.getData().Count > 0) { staff.Set社員情報(社員情報マスターTableAccessor.getData(0)); }
                    retWork.Add(staff);
                }
                return retWork;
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
        /// DBから、全ての社員情報を格納した社員Bean（社員＋社員情報）を取得する。
        /// 社員は全て返す。
        /// </summary>
        /// <returns>社員Bean（社員＋社員情報）のリスト</returns>
        public static List<StaffData> GetDatas()
        {
            Accessor.Db.PostgreSQL.Connect();
            try
            {
                // 社員Bean
                Dictionary<int, StaffData> work = new Dictionary<int, StaffData>();
                社員マスターTableAccessor 社員マスターTableAccessor = new 社員マスターTableAccessor(Accessor.Db.PostgreSQL);
                if (!社員マスターTableAccessor.SelectAll())
                {
                    throw new System.Exception(string.Format("{0}からの社員情報取得に失敗しました。", "社員マスター"));
                }
                foreach (社員マスターTableDataSetType wk in 社員マスターTableAccessor.getData())
                {
                    // Add throws ArgumentException if two 社員マスター rows carry the same 社員ID, which
                    // ends the call.
                    work.Add(wk.社員ID, new StaffData());
                    work[wk.社員ID].Set社員(wk);
                }
                社員情報マスターTableAccessor 社員情報マスターTableAccessor = new 社員情報マスターTableAccessor(Accessor.Db.PostgreSQL);
                if (!社員情報マスターTableAccessor.SelectAll())
                {
                    throw new System.Exception(string.Format("{0}からの社員情報取得に失敗しました。", "社員情報マスター"));
                }
                foreach (社員情報マスターTableDataSetType wk in 社員情報マスターTableAccessor.getData())
                {
                    // An info row whose 社員ID has no 社員マスター row still produces a StaffData with
                    // only 社員情報 set, so the list can hold entries without master data.
                    if (!work.ContainsKey(wk.社員ID)) { work.Add(wk.社員ID, new StaffData()); }
                    work[wk.社員ID].Set社員情報(wk);
                }
                List<StaffData> retWork = new List<StaffData>();
                // The order comes from enumerating the dictionary, which is not specified to
                // follow 社員ID or insertion order.
                foreach (StaffData wk in work.Values)
                {
                    retWork.Add(wk);
                }
                return retWork;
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
        /// DBから、社員情報を格納した社員Bean（社員＋社員情報）を取得する。
        /// ただし、退職日は入っていないものを前提
        /// </summary>
        /// <returns>社員Bean（社員＋社員情報）のリスト</returns>
        public static List<StaffData> GetWithoutGoOffWorkDay()
        {
            Accessor.Db.PostgreSQL.Connect();
            try
            {
                // 社員Bean
                List<StaffData> retWork = new List<StaffData>();
                社員マスターTableAccessor 社員マスターTableAccessor = new 社員マスターTableAccessor(Accessor.Db.PostgreSQL);
                // Which rows SelectAllWithout returns is decided by that accessor. Each row is
                // then paired with its 社員情報マスター row one query at a time, as in GetDatas(string).
                if (!社員マスターTableAccessor.SelectAllWithout())
                {
                    throw new System.Exception(string.Format("{0}から社員番号[{1}]の社員情報取得に失敗しました。", "社員マスター", ""));
                }
                foreach (社員マスターTableDataSetType work in 社員マスターTableAccessor.getData())
                {
                    StaffData staff = new StaffData();
                    staff.Set社員(work);
                    社員情報マスターTableAccessor 社員情報マスターTableAccessor = new 社員情報マスターTableAccessor(Accessor.Db.PostgreSQL);
                    if (!社員情報マスターTableAccessor.SelectByKey(work.社員ID))
                    {
                        throw new System.Exception(string.Format("{0}から社員ID[{1}]の社員情報取得に失敗しました。", "社員情報マスター", work.社員ID));
                    }
                    if (社員情報マスターTableAccessor.getData().Count > 0) { staff.Set社員情報(社員情報マスターTableAccessor.getData(0)); }
                    retWork.Add(staff);
                }
                return retWork;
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
    }
}
