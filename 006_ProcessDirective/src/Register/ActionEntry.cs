/*
 * Writes one 業務マスター record and its 業務詳細マスター rows to PostgreSQL as a single transaction, optionally
 * deleting existing rows by key first. DeleteANDInsert opens the shared connection, begins a
 * transaction, replaces the master row, then inserts each detail row, and commits only after every
 * insert reported exactly one row. Any thrown exception rolls the transaction back and is
 * rethrown, and the finally block disconnects on every path, including the early false return.
 */
using System;
using System.Collections.Generic;

using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;

using static CommonClassLib.Globals;

namespace ProcessDirective.Register
{
    /// <summary>
    /// 予定表更新制御クラス
    /// </summary>
    public class ActionEntry
    {
        /// <summary>
        /// 指定詳細データ削除後、内容登録を行います。
        /// </summary>
        public static bool DeleteANDInsert(業務マスターTableDataSetType Datas, List<業務詳細マスターTableDataSetType> manDayDatas, bool delFlag)
        {
            Accessor.Db.PostgreSQL.Connect();

            try
            {
                // Returns false only when both arguments are null; this happens before the
                // transaction begins, so there is nothing to roll back.
                if (Datas == null && manDayDatas == null)
                {
                    return false;
                }

                Accessor.Db.PostgreSQL.Transaction().Begin();

                業務マスターTableAccessor manageMasAccess = new 業務マスターTableAccessor(Accessor.Db.PostgreSQL);

                //DBにすでに同じ業務IDのレコードがあった場合
                int delRtn,rtn;
                string message;
                // With delFlag set, the master row for Datas.業務ID is removed first so the
                // following insert replaces it; only -1 counts as failure, so 0 rows deleted still
                // lets the insert proceed.
                if (delFlag)
                {
                    delRtn = manageMasAccess.DeleteByKey(Datas.業務ID);
                    if (delRtn == -1)
                    {
                        //削除に失敗した場合はエラー終了
                        message = string.Format("{0}から工数ID[{1}]のデータ削除に失敗しました。", "業務マスター", Datas.業務ID);
                        throw new Exception(message);
                    }
                }

                // The insert must report exactly one affected row; any other value aborts and the
                // catch block rolls back.
                rtn = manageMasAccess.Insert(Datas);
                if (rtn != 1)
                {
                    //登録に失敗した場合はエラー終了
                    message = string.Format("{0}から業務ID[{1}]の業務マスター登録に失敗しました。", "業務マスター", Datas.業務ID);
                    throw new Exception(message);
                }

                業務詳細マスターTableAccessor manaDetailMasAccess;
                string outMessage;
                // Tracks keys whose detail rows were already deleted, so with details A, A, B the
                // second A row is inserted without deleting the first A row just written.
                HashSet<int> deletedDetailIds = new HashSet<int>();
                foreach (var temp in manDayDatas)
                {
                    // A new accessor is built for each detail row, all on the same connection and
                    // transaction as the master accessor.
                    manaDetailMasAccess = new 業務詳細マスターTableAccessor(Accessor.Db.PostgreSQL);
                    if (delFlag && deletedDetailIds.Add(temp.業務ID))
                    {
                        // Deletion is by each detail's 業務ID, once per distinct key, and 0 rows
                        // is accepted, so a key with no existing rows does not stop the loop.
                        delRtn = manaDetailMasAccess.DeleteByKey(temp.業務ID);
                        if (delRtn == -1)
                        {
                            //削除に失敗した場合はエラー終了
                            message = string.Format("{0}から業務詳細ID[{1}]の業務詳細マスター情報削除に失敗しました。", "業務詳細マスターテーブル", temp.業務ID);
                            throw new Exception(message);
                        }
                    }
                    rtn = manaDetailMasAccess.Insert(temp);
                    if (rtn != 1)
                    {
                        //登録に失敗した場合はエラー終了
                        outMessage = string.Format("{0}から業務詳細ID[{1}]の業務詳細マスター情報登録に失敗しました。", "業務詳細マスターテーブル", temp.業務詳細ID);
                        throw new Exception(outMessage);
                    }
                }

                // Reached only after the master and all detail inserts succeeded; an empty
                // manDayDatas commits the master row alone.
                Accessor.Db.PostgreSQL.Transaction().Commit();

                return true;
            }
            catch (Exception e)
            {
                // A failure in deletion, insertion or commit undoes every write made in this call
                // before the exception propagates.
                Accessor.Db.PostgreSQL.Transaction().Rollback();
                throw e;
            }
            finally
            {
                Accessor.Db.PostgreSQL.Disconnect();
            }
        }
    }
}
