/*
 * Reads and inserts rows of the 色マスター table through 色マスターTableAccessor on the shared Db.PostgreSQL
 * connection. Each read runs one accessor select and turns a false result into an exception
 * carrying the table name and key. Otherwise it returns either the first row or the whole row
 * list. GetData, GetDataBySection and GetDatas open the shared connection themselves and close it
 * in finally. _GetDataBySection and InsertData do neither, so they expect the caller to have
 * connected already and to disconnect afterwards. A successful select with no matching rows is not
 * an error: the caller gets a blank object or an empty list.
 */
using System;
using System.Windows.Forms;
using Npgsql;

using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Defines.Constants;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;

using Db = CommonClassLib.Globals.Accessor.Db;

namespace CommonProcessLib.Process
{
	/// <summary>
	/// 色マスター情報クラス
	/// </summary>
    public class Color
    {
		/// <summary>
		/// データを取得
		/// </summary>
		/// <param name="色ID"></param>
		/// <param name="区分コード"></param>
		/// <returns></returns>
        public static 色マスターTableDataSetType GetData(string 色ID, string 区分コード)
        {
            // Connect is called before the try, so the finally's Disconnect only runs once Connect
            // has returned; an exception from Connect itself leaves without calling Disconnect.
            Db.PostgreSQL.Connect();
            try
            {
				// Default result: if the key matches no row, the caller receives this blank, newly
				// constructed instance rather than null.
				色マスターTableDataSetType data = new 色マスターTableDataSetType();
                // A new accessor is made for each call, and its result set is read with getData
                // only after the select below has run.
                色マスターTableAccessor ItemAccessor = new 色マスターTableAccessor(Db.PostgreSQL);

				//取得
				if ( !ItemAccessor.SelectByKey(色ID, 区分コード) )
				{
					// A false return from the select is treated as a query failure, and the
					// message names the table and the 色ID.
					throw new Exception(String.Format("{0}から色ID[{1}]の色情報取得に失敗しました。", 色マスターTable.TableName, 色ID));
				}
                // Only the first row is taken; if the pair of 色ID and 区分コード matched more than one
                // row, the others are ignored.
                if (ItemAccessor.getData().Count > 0)
                {
					//データがあれば、更新するデータを取得する
					data = ItemAccessor.getData(0);
                }

				return data;
            }
            catch (Exception err)
            {
                throw err;
            }
            finally
            {
                // Runs on success and on every exception, so the shared connection is closed
                // whichever way the method leaves.
                Db.PostgreSQL.Disconnect();
            }          
        }

		
        /// <summary>
        /// Returns all 色マスター rows whose section equals 区分コード, opening and closing the shared
        /// connection around the query; an empty list means the select succeeded but found nothing.
        /// </summary>
        public static System.Collections.Generic.List<色マスターTableDataSetType> GetDataBySection(string 区分コード)
        {
            Db.PostgreSQL.Connect();
            try
            {
                System.Collections.Generic.List<色マスターTableDataSetType> data = new System.Collections.Generic.List<色マスターTableDataSetType>();
                色マスターTableAccessor ItemAccessor = new 色マスターTableAccessor(Db.PostgreSQL);

                //取得
                if (!ItemAccessor.SelectBySection(区分コード))
                {
                    throw new Exception(String.Format("{0}から区分コード[{1}]の色情報取得に失敗しました。", 色マスターTable.TableName, 区分コード));
                }
                if (ItemAccessor.getData().Count > 0)
                {
                    //データがあれば、更新するデータを取得する
                    data = ItemAccessor.getData();
                }

                return data;
            }
            catch (Exception err)
            {
                throw err;
            }
            finally
            {
                Db.PostgreSQL.Disconnect();
            }
        }


        /// <summary>
        /// 区分コードで色テーブルデータを取得(接続なし)
        /// </summary>
        /// <returns></returns>
        public static System.Collections.Generic.List<色マスターTableDataSetType> _GetDataBySection(string 区分コード)
        {
            // Same query and empty-list rule as GetDataBySection but with no Connect or
            // Disconnect, so it runs on a connection the caller already holds open and leaves it
            // open.
            try
            {
                System.Collections.Generic.List<色マスターTableDataSetType> data = new System.Collections.Generic.List<色マスターTableDataSetType>();
                色マスターTableAccessor ItemAccessor = new 色マスターTableAccessor(Db.PostgreSQL);

                //色区分コードで抽出する
                if (ItemAccessor.SelectBySection(区分コード) == false)
                {
                    throw new Exception(String.Format("{0}から区分コード[{1}]の色情報取得に失敗しました。", 色マスターTable.TableName, 区分コード));
                }
                if (ItemAccessor.getData().Count > 0)
                {
                    //データがあれば、更新するデータを取得する
                    data = ItemAccessor.getData();
                }

                return data;
            }
            catch (Exception err)
            {
                throw err;
            }
        }


		/// <summary>
		/// 全データを取得
		/// </summary>
		/// <returns></returns>
        public static System.Collections.Generic.List<色マスターTableDataSetType> GetDatas()
        {
            Db.PostgreSQL.Connect();
            try
            {
                System.Collections.Generic.List<色マスターTableDataSetType> data = new System.Collections.Generic.List<色マスターTableDataSetType>();
                色マスターTableAccessor ItemAccessor = new 色マスターTableAccessor(Db.PostgreSQL);

				//全ての色マスタを抽出する
                if (ItemAccessor.SelectAll() == false)
                {
                    throw new Exception(String.Format("{0}からの色情報取得に失敗しました。", 色マスターTable.TableName));
                }
                if (ItemAccessor.getData().Count > 0)
                {
					//データがあれば、更新するデータを取得する
					data = ItemAccessor.getData();
                }

				return data;
            }
            catch (Exception err)
            {
                throw err;
            }
            finally
            {
                Db.PostgreSQL.Disconnect();
            }          
        }


		/// <summary>
		/// DataRowからデータを追加する
		/// </summary>
		/// <param name="data">Row</param>
		/// <returns></returns>
		public static bool InsertData(色マスターTableDataSetType data)
		{
			try
			{
				// A null row is rejected with false before any accessor is created, so false means
				// there was nothing to insert, while a database failure raises an exception
				// instead.
				if (data == null) return false;

				// No Connect here: the shared connection must already be open, and it is still
				// open when the method returns.
				色マスターTableAccessor ItemAccessor = new 色マスターTableAccessor(Db.PostgreSQL);

				//追加
				int insertItemCnt = ItemAccessor.Insert(data);
				// Only -1 is treated as failure; any other count, including 0, yields true.
				if (insertItemCnt == -1)
				{
					throw new Exception(String.Format("{0}から色情報の登録に失敗しました。", 色マスターTable.TableName));
				}
				return true;
			}
			catch (Exception err)
			{
				throw err;
			}
		}
    }
}
