/*
 * Reads and writes 顧客マスター rows through 顧客マスターTableAccessor on the shared PostgreSQL object. Each
 * read method calls Connect first and Disconnect in finally, and turns a false return from the
 * accessor's select into an exception that names the table. UpdateData and InsertData call neither
 * Connect nor Disconnect, so they depend on the connection state the caller has set up. The caller
 * also decides when to disconnect after them.
 */
using System;
using System.Collections.Generic;

using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals.Accessor.Db;
using CommonClassLib.Types.Db;
using CommonClassLib.Types.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Process
{
    using CommonProcessLib.Types;

    public class Client
    {
        /// <summary>
        /// 顧客情報を1件取得する
        /// </summary>
        /// <param name="顧客ID"></param>
        /// <returns></returns>
        public static ClientData GetData(int 顧客ID)
        {
            // PostgreSQLに再接続
            PostgreSQL.Connect();

            try
            {
                // An empty result is not an error: the ClientData built here is returned unfilled,
                // so a missing 顧客ID cannot be detected by checking for null.
                ClientData Data = new ClientData();
                // A new accessor is created for each call, and its result rows are read back
                // through getData after the select.
                顧客マスターTableAccessor Table = new 顧客マスターTableAccessor(PostgreSQL);

                // 顧客情報取得
                if (true != Table.SelectByKey(顧客ID))
                {
                    throw new Exception(String.Format("{0}から顧客ID[{1}]の顧客情報取得に失敗しました。",
                        顧客マスターTableAccessor.TABLE_NAME,
                        顧客ID));
                }

                // データがあったら格納する
                if (Table.getData().Count > 0)
                {
                    // Only the first row is passed to Set顧客; any further rows are ignored.
                    Data.Set顧客(Table.getData(0));
                }

                return Data;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // PostgreSQLの接続を切る
                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 顧客マスター取得（取引あり フリガナ昇順）
        /// </summary>
        /// <returns></returns>
        public static List<顧客マスターTableDataSetType> GetDatasFor取引有りフリガナ昇順()
        {
            // PostgreSQLに再接続
            PostgreSQL.Connect();

            try
            {
                // Starts empty, so a query with no matches returns an empty list rather than null.
                List<顧客マスターTableDataSetType> list = new List<顧客マスターTableDataSetType>();

                顧客マスターTableAccessor Table = new 顧客マスターTableAccessor(PostgreSQL);

                // 取引区分が１（取引あり）の顧客マスター情報をフリガナ昇順で取得する。
                if (true != Table.SelectBy取引区分フリガナ昇順("1"))
                {
                    throw new Exception(String.Format("{0}からの顧客情報取得に失敗しました。", 顧客マスターTableAccessor.TABLE_NAME));
                }

                // 取得したデータをlistに格納する。
                if (Table.getData().Count > 0)
                {
                    list = Table.getData();
                }

                return list;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // PostgreSQLの接続を切る
                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 顧客マスター取得（取引あり）
        /// </summary>
        /// <returns></returns>
        public static List<顧客マスターTableDataSetType> GetDatasFor取引有り()
        {
            // PostgreSQLに再接続
            PostgreSQL.Connect();

            try
            {
                List<顧客マスターTableDataSetType> list = new List<顧客マスターTableDataSetType>();

                // Works the same as GetDatasFor取引有りフリガナ昇順 but calls SelectBy取引区分, so no ordering
                // is asked for here.
                顧客マスターTableAccessor Table = new 顧客マスターTableAccessor(PostgreSQL);

                // 取引区分が１（取引あり）の顧客マスター情報を取得する。
                if (true != Table.SelectBy取引区分("1"))
                {
                    throw new Exception(String.Format("{0}からの顧客情報取得に失敗しました。", 顧客マスターTableAccessor.TABLE_NAME));
                }

                // 取得したデータをlistに格納する。
                if (Table.getData().Count > 0)
                {
                    list = Table.getData();
                }

                return list;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // PostgreSQLの接続を切る
                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 全顧客取得
        /// </summary>
        /// <returns></returns>
        public static List<顧客マスターTableDataSetType> GetDatas()
        {
            // PostgreSQLに再接続
            PostgreSQL.Connect();

            try
            {
                List<顧客マスターTableDataSetType> list = new List<顧客マスターTableDataSetType>();

                // SelectAll is given no 取引区分 filter, unlike the two methods above.
                顧客マスターTableAccessor Table = new 顧客マスターTableAccessor(PostgreSQL);

                // 顧客マスター情報を取得する。
                if (true != Table.SelectAll())
                {
                    throw new Exception(String.Format("{0}からの顧客情報取得に失敗しました。", 顧客マスターTableAccessor.TABLE_NAME));
                }

                // 取得したデータをlistに格納する。
                if (Table.getData().Count > 0)
                {
                    list = Table.getData();
                }

                return list;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // PostgreSQLの接続を切る
                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 顧客情報更新処理
        /// </summary>
        /// <param name="顧客ID"></param>
        /// <param name="data"></param>
        /// <returns></returns>
        public static bool UpdateData(int 顧客ID, FieldValueType data)
        {
            try
            {
                // Null data returns false before the database is touched, so a false result means
                // only that nothing was sent.
                if (null == data)
                {
                    return false; ;
                }
                List<FieldValueType> dataList = new List<FieldValueType>();

                dataList.Add(data);

                顧客マスターTableAccessor Table = new 顧客マスターTableAccessor(PostgreSQL);

                // UpdateByKey receives the key and a one-item list. Only -1 counts as failure, so
                // any other result, zero included, ends in true.
                int result = Table.UpdateByKey(顧客ID, dataList);

                if (result == -1)
                {
                    throw new Exception(String.Format("{0}から顧客情報の登録に失敗しました。", 顧客マスターTableAccessor.TABLE_NAME));
                }

                return true;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 顧客情報新規登録処理
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public static bool InsertData(顧客マスターTableDataSetType data)
        {
            try
            {
                // This method follows the same contract as UpdateData: false only for null input,
                // an exception when Insert returns -1, and true for any other result.
                if (null == data)
                {
                    return false;
                }

                顧客マスターTableAccessor Table = new 顧客マスターTableAccessor(PostgreSQL);
                int result = Table.Insert(data);

                if (result == -1)
                {
                    throw new Exception(String.Format("{0}から顧客情報の登録に失敗しました。", 顧客マスターTableAccessor.TABLE_NAME));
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
