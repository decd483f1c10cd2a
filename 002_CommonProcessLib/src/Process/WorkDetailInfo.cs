/*
 * Reads rows of the 作業詳細マスター table through its accessor on the shared Db.PostgreSQL connection,
 * either by key or all at once. Most methods open the connection, query, copy out the results and
 * disconnect in finally, so the connection is closed even when the query fails. GetData2 neither
 * connects nor disconnects, so its caller must already have the connection open. A failed select
 * throws an Exception naming the table and IDs, while a select that succeeds with no rows gives an
 * empty object or an empty list.
 */
using System;
using System.Collections.Generic;

using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals.Accessor;

namespace CommonProcessLib.Process
{
    public class WorkDetailInfo
    {
            /// <summary>
            /// 指定したテーブルから
            /// </summary>
            /// <param name="工程ID"></param>
            /// <param name="作業ID"></param>
            /// <param name="作業詳細ID"></param>
            /// <returns></returns>
            public static 作業詳細マスターTableDataSetType GetData(int 工程ID, int 作業ID, int 作業詳細ID)
            {
                // Connect runs before try, so if it throws, the finally block's Disconnect is not
                // reached.
                Db.PostgreSQL.Connect();
                try
                {
                    作業詳細マスターTableDataSetType data = new 作業詳細マスターTableDataSetType();
                    作業詳細マスターTableAccessor 作業詳細マスターTableAccessor = new 作業詳細マスターTableAccessor(Db.PostgreSQL);
                    // A false return from the select is treated as a failure and raised as an
                    // exception, not as an empty result.
                    if (!作業詳細マスターTableAccessor.SelectByKey(工程ID, 作業ID, 作業詳細ID))
                    {
                        throw new Exception(string.Format("{0}から工程ID[{1}]と作業ID[{2}]と作業詳細ID[{3}]の工程情報取得に失敗しました。",
                            "作業詳細マスター",
                            工程ID,
                            作業ID,
                            作業詳細ID));
                    }

                    // Only the first matching row is returned. With no rows, the freshly created
                    // empty instance comes back instead of null.
                    if (作業詳細マスターTableAccessor.getData().Count > 0)
                    {
                        data = 作業詳細マスターTableAccessor.getData(0);
                    }

                    return data;
                }
                catch (Exception e)
                {
                    throw e;
                }
                finally
                {
                    Db.PostgreSQL.Disconnect();
                }
            }

            /// <summary>
            /// 指定したテーブルから
            /// </summary>
            /// <param name="工程ID"></param>
            /// <param name="作業ID"></param>
            /// <param name="作業詳細ID"></param>
            /// <returns></returns>
            public static 作業詳細マスターTableDataSetType GetData2(int 工程ID, int 作業ID, int 作業詳細ID)
            {
                // Same lookup as GetData but without Connect or Disconnect, so it can run inside a
                // connection the caller already has open and keeps open.
                try
                {
                    作業詳細マスターTableDataSetType data = new 作業詳細マスターTableDataSetType();
                    作業詳細マスターTableAccessor 作業詳細マスターTableAccessor = new 作業詳細マスターTableAccessor(Db.PostgreSQL);
                    if (!作業詳細マスターTableAccessor.SelectByKey(工程ID, 作業ID, 作業詳細ID))
                    {
                        throw new Exception(string.Format("{0}から工程ID[{1}]と作業ID[{2}]と作業詳細ID[{3}]の工程情報取得に失敗しました。",
                            "作業詳細マスター",
                            工程ID,
                            作業ID,
                            作業詳細ID));
                    }

                    if (作業詳細マスターTableAccessor.getData().Count > 0)
                    {
                        data = 作業詳細マスターTableAccessor.getData(0);
                    }

                    return data;
                }
                catch (Exception e)
                {
                    throw e;
                }
            }

            /// <summary>
            /// 指定したテーブルから
            /// </summary>
            /// <param name="工程ID"></param>
            /// <returns></returns>
            public static List<作業詳細マスターTableDataSetType> GetDatasBy(int 工程ID,int 作業ID)
            {
                Db.PostgreSQL.Connect();
                try
                {
                    List<作業詳細マスターTableDataSetType> Items = new List<作業詳細マスターTableDataSetType>();
                    作業詳細マスターTableAccessor 作業詳細マスターTableAccessor = new 作業詳細マスターTableAccessor(Db.PostgreSQL);
                    // Selects by the two leading key parts; every matching row is returned.
                    if (!作業詳細マスターTableAccessor.SelectByKey(工程ID,作業ID))
                    {
                        // The message names only 工程ID, even though 作業ID is also part of the key.
                        throw new Exception(string.Format("{0}から工程ID[{1}]の工程情報取得に失敗しました。",
                           "作業詳細マスター", 工程ID));
                    }

                    if (作業詳細マスターTableAccessor.getData().Count > 0)
                    {
                        Items = 作業詳細マスターTableAccessor.getData();
                    }

                    return Items;
                }
                catch (Exception e)
                {
                    throw e;
                }
                finally
                {
                    Db.PostgreSQL.Disconnect();
                }
            }


            /// <summary>
            /// 指定したテーブルから
            /// </summary>
            /// <param name="工程ID"></param>
            /// <returns></returns>
            public static List<作業詳細マスターTableDataSetType> GetDatasBy(int 工程ID)
            {
                Db.PostgreSQL.Connect();
                try
                {
                    List<作業詳細マスターTableDataSetType> Items = new List<作業詳細マスターTableDataSetType>();
                    作業詳細マスターTableAccessor 作業詳細マスターTableAccessor = new 作業詳細マスターTableAccessor(Db.PostgreSQL);
                    if (!作業詳細マスターTableAccessor.SelectByKey(工程ID))
                    {
                        throw new Exception(string.Format("{0}から工程ID[{1}]の工程情報取得に失敗しました。",
                           "作業詳細マスター", 工程ID));
                    }

                    if (作業詳細マスターTableAccessor.getData().Count > 0)
                    {
                        Items = 作業詳細マスターTableAccessor.getData();
                    }

                    return Items;
                }
                catch (Exception e)
                {
                    throw e;
                }
                finally
                {
                    Db.PostgreSQL.Disconnect();
                }
            }


        /// <summary>
        /// 指定したテーブルから
        /// </summary>
        /// <returns></returns>
        public static List<作業詳細マスターTableDataSetType> GetDatas()
        {
            Db.PostgreSQL.Connect();
            try
            {
                List<作業詳細マスターTableDataSetType> Items = new List<作業詳細マスターTableDataSetType>();
                作業詳細マスターTableAccessor 作業詳細マスターTableAccessor = new 作業詳細マスターTableAccessor(Db.PostgreSQL);
                // Reads every row in the table.
                if (!作業詳細マスターTableAccessor.SelectAll())
                {
                    throw new Exception(string.Format("{0}からの工程情報取得に失敗しました。",
                        "作業詳細マスター"));
                }

                // With no rows, the empty list created above is returned, so callers always get a
                // non-null list.
                if (作業詳細マスターTableAccessor.getData().Count > 0)
                {
                    Items = 作業詳細マスターTableAccessor.getData();
                }

                return Items;
            }
            catch (Exception e)
            {
                throw e;
            }
            finally
            {
                Db.PostgreSQL.Disconnect();
            }
        }
    }
}
