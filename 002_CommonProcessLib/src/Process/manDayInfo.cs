/*
 * Reads, inserts and deletes 工数マスター rows through a 工数マスターTableAccessor on the shared PostgreSQL
 * connection. Rows are looked up by 工数ID or by 社員ID together with 日付. The GetData overloads
 * connect and disconnect around their select, while GetData2 relies on a connection the caller has
 * opened. DeleteData and InsertData connect, begin a transaction, commit on success, roll back and
 * rethrow on an exception, and disconnect in finally. A 工数ID miss returns an empty dataset, but
 * the 社員ID/日付 lookups return null when nothing matches.
 */
using System;
using System.Linq;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using AccessorGlobal = CommonClassLib.Globals.Accessor;
using static CommonClassLib.Globals.Accessor.Db;

namespace CommonProcessLib.Process {
    /// <summary>
    /// 工数情報
    /// <para name="from">2012-11-06</para>
    /// </summary>
    public class manDayInfo {
        /// <summary>
        /// 工数情報を取得(IDで）
        /// <para name="from">2012-11-06</para>
        /// </summary>
        /// <param name="工数ID">工数ID</param>
        /// <returns>工数情報</returns>
        public static 工数マスターTableDataSetType GetData(int 工数ID) {

            PostgreSQL.Connect();

            try {

                // With no matching row, the empty dataset created here is returned, not null.
                工数マスターTableDataSetType dataset = new 工数マスターTableDataSetType();

                工数マスターTableAccessor worklogAccessor = new 工数マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                bool res = worklogAccessor.SelectByKey(工数ID);
                if (!res) {
                    throw new Exception(string.Format("{0}から工数ID[{1}]の工数情報取得に失敗しました。", "工数マスター", 工数ID));
                }

                // 取得データが０でない
                if (worklogAccessor.getData().Count > 0) {

                    // 工数情報
                    dataset = worklogAccessor.getData(0);
                }

                return dataset;

            } catch (Exception ex) {
                throw ex;

            } finally {
                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 工数情報を取得(社員IDと日付で）
        /// </summary>
        /// <param name="社員ID">社員ID</param>
        /// <param name="日付">日付</param>
        /// <returns>工数情報</returns>
        public static 工数マスターTableDataSetType GetData2(int 社員ID,DateTime 日付)
        {
            try
            {
                // Starts as null, unlike GetData(int), so callers must null-check the result when
                // no row exists for that 社員ID and date.
                工数マスターTableDataSetType dataset = null;

                工数マスターTableAccessor worklogAccessor = new 工数マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                // The same SelectByKey name takes 社員ID and 日付 here, an overload distinct from the
                // 工数ID lookup.
                bool res = worklogAccessor.SelectByKey(社員ID,日付);
                if (!res)
                {
                    throw new Exception(string.Format("{0}から社員ID[{1}]の工数情報取得に失敗しました。", "工数マスター", 社員ID));
                }

                // 取得データが０でない
                if (worklogAccessor.getData().Count > 0)
                {

                    // 工数情報
                    dataset = worklogAccessor.getData(0);
                }

                return dataset;

            }
            catch (Exception ex)
            {
                throw ex;

            }
        }

        /// <summary>
        /// 工数情報を取得(社員IDと日付で）
        /// <para name="from">2013-07-09</para>
        /// </summary>
        /// <param name="社員ID">社員ID</param>
        /// <param name="日付">日付</param>
        /// <returns>工数情報</returns>
        public static 工数マスターTableDataSetType GetData(int 社員ID, DateTime 日付)
        {

            PostgreSQL.Connect();

            try
            {

                // Null when nothing matches, as in GetData2. The only difference is that this
                // version connects and disconnects on its own.
                工数マスターTableDataSetType dataset = null;

                工数マスターTableAccessor worklogAccessor = new 工数マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                bool res = worklogAccessor.SelectByKey(社員ID,日付);
                if (!res)
                {
                    throw new Exception(string.Format("{0}から社員ID[{1}]の工数情報取得に失敗しました。", "工数マスター", 社員ID));
                }

                // 取得データが０でない
                if (worklogAccessor.getData().Count > 0)
                {

                    // 工数情報
                    dataset = worklogAccessor.getData(0);
                }

                return dataset;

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

        public static bool DeleteData(int 工数ID)
        {
            PostgreSQL.Connect();

            // トランザクション開始
            PostgreSQL.Transaction().Begin();

            try
            {
                工数マスターTableAccessor getsuInfoAccessor = new 工数マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                int res = getsuInfoAccessor.DeleteByKey(工数ID);

                // A result of -1 throws, which leads to the rollback in the catch. Any other
                // count, including 0, commits and returns true.
                if (res == -1)
                {
                    throw new Exception(string.Format("{0}から工数ID[{1}]の工数情報削除に失敗しました。", "工数マスター", 工数ID));
                }

                // トランザクションコミット
                PostgreSQL.Transaction().Commit();

                return true;

            }
            catch(Exception ex)
            {
                // Every exception from the try, including one thrown by Commit, rolls back before
                // it is rethrown.
                PostgreSQL.Transaction().Rollback();

                throw ex;

            }
            finally
            {

                PostgreSQL.Disconnect();

            }
        }

        public static bool InsertData(工数マスターTableDataSetType data)
        {
            PostgreSQL.Connect();

            // トランザクション開始
            PostgreSQL.Transaction().Begin();

            try
            {
                // Null data returns false after the transaction has begun. Neither Commit nor
                // Rollback is called, and only the finally's Disconnect runs.
                if (data == null)
                {
                    return false;
                }

                工数マスターTableAccessor accessor = new 工数マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                int res = accessor.Insert(data);
                if (res == -1)
                {
                    throw new Exception(string.Format("{0}から工数情報の登録に失敗しました。", "工数マスター"));
                }

                // トランザクションコミット
                PostgreSQL.Transaction().Commit();

                return true;

            }
            catch (Exception ex)
            {
                // Undoes the insert when Insert reports -1 or any other step throws. The exception
                // then goes to the caller.
                PostgreSQL.Transaction().Rollback();

                throw ex;

            }
            finally
            {

                PostgreSQL.Disconnect();

            }
        }

    }
}
