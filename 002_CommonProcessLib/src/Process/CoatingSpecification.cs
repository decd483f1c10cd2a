/*
 * Reads and inserts 塗装仕様マスター rows through 塗装仕様マスターTableAccessor, using the shared PostgreSQL
 * connection imported statically. GetData and GetDatas open that connection themselves and close
 * it in finally. _GetDatas and InsertData use it as it stands, so a caller must connect before
 * calling them and disconnect afterwards. A query that reports failure becomes an exception, while
 * a query that succeeds with no rows yields an empty object or list.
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
    /// 塗装仕様クラス
    /// </summary>
    public class CoatingSpecification
    {
        /// <summary>
        /// 塗装仕様マスターの塗装仕様情報を塗装仕様IDで取得
        /// </summary>
        /// <param name="塗装仕様ID">塗装仕様ID</param>
        /// <returns>塗装仕様情報</returns>
        public static 塗装仕様マスターTableDataSetType GetData(string 塗装仕様ID)
        {
            // Connect is outside the try, so if it throws, the finally block with Disconnect does
            // not run.
            PostgreSQL.Connect();
            try
            {
                塗装仕様マスターTableDataSetType Data = new 塗装仕様マスターTableDataSetType();

                塗装仕様マスターTableAccessor Accessor = new 塗装仕様マスターTableAccessor(PostgreSQL);
                if (Accessor.SelectByKey(塗装仕様ID) == false)
                {
                    // A false from SelectByKey means the query failed; an ID that matches nothing
                    // is handled below and does not throw.
                    throw new Exception(string.Format("{0}から塗装仕様ID[{1}]の塗装仕様情報取得に失敗しました。", "塗装仕様マスター", 塗装仕様ID));
                }
                // With zero rows the new, unfilled instance created above is returned rather than
                // null, so a null check cannot detect an unknown ID; when rows exist only the
                // first is used.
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
            finally
            {
                PostgreSQL.Disconnect();
            }
        }

        //2019.03.14　ADD 塗装仕様マスター取得メソッド追加
        /// <summary>
        /// 塗装仕様マスター情報取得メソッド
        /// </summary>
        /// <returns>塗装仕様情報</returns>
        public static List<塗装仕様マスターTableDataSetType> GetDatas()
        {
            PostgreSQL.Connect();
            try
            {
                List<塗装仕様マスターTableDataSetType> DataSet = new List<塗装仕様マスターTableDataSetType>();

                塗装仕様マスターTableAccessor Accessor = new 塗装仕様マスターTableAccessor(PostgreSQL);
                if (Accessor.SelectAll() == false)
                {
                    
                    throw new Exception(string.Format("{0}からの塗装仕様情報取得に失敗しました。", "塗装仕様マスター"));
                }
                if (Accessor.getData().Count > 0)
                {
                    // When rows exist the accessor's list is returned; otherwise the empty list
                    // created above, so the result is not null.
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
                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// Runs the same query as GetDatas without Connect or Disconnect, so the caller opens the
        /// shared connection beforehand and closes it afterwards.
        /// </summary>
        public static List<塗装仕様マスターTableDataSetType> _GetDatas()
        {
            try
            {
                List<塗装仕様マスターTableDataSetType> DataSet = new List<塗装仕様マスターTableDataSetType>();

                塗装仕様マスターTableAccessor Accessor = new 塗装仕様マスターTableAccessor(PostgreSQL);
                if (Accessor.SelectAll() == false)
                {
                    throw new Exception(string.Format("{0}からの塗装仕様情報取得に失敗しました。", "塗装仕様マスター"));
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
        }


        /// <summary>
        /// 塗装仕様マスターの塗装仕様情報を作成
        /// </summary>
        /// <param name="data">塗装仕様情報データ</param>
        /// <returns>成功/失敗</returns>
        public static bool InsertData(塗装仕様マスターTableDataSetType data)
        {
            try
            {
                // A null record returns false without touching the database.
                if (data == null)
                {
                    return false;
                }

                塗装仕様マスターTableAccessor Accessor = new 塗装仕様マスターTableAccessor(PostgreSQL);
                int iRet = Accessor.Insert(data);
                // Insert reports failure with -1; any other return value, zero included, is
                // treated as success.
                if (iRet == -1)
                {
                    throw new Exception(string.Format("{0}から塗装仕様情報の登録に失敗しました。", "塗装仕様マスター"));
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
