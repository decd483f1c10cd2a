/*
 * Inserts one row into 顧客ランクマスター through a 顧客ランクマスターTableAccessor on the shared PostgreSQL
 * connection. It never connects or starts a transaction, so the caller must have the connection
 * open and decides whether to commit. Null data returns false, an Insert result of -1 throws, and
 * any other result returns true.
 */
using System;
using System.Linq;
using AccessorGlobal = CommonClassLib.Globals.Accessor;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals.Accessor.Db;

namespace CommonProcessLib.Process
{
    /// <summary>
    /// 顧客ランク情報
    /// <para name="from">2017-10-19</para>
    /// </summary>
    public class ClientRank
    {

        /// <summary>
        /// 顧客ランクマスターテーブルにデータを登録する
        /// </summary>
        /// <param name="data">顧客ランク情報データセット</param>
        /// <returns>成否</returns>
        public static bool InsertData(顧客ランクマスターTableDataSetType data)
        {
            try
            {
                if (data == null)
                {
                    return false;
                }

                顧客ランクマスターTableAccessor accessor = new 顧客ランクマスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                int res = accessor.Insert(data);
                if (res == -1)
                {
                    throw new Exception(string.Format("{0}から顧客ランク情報の登録に失敗しました。", "顧客ランクマスター"));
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
