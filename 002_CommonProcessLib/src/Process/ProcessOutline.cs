/*
 * Reads and inserts rows of the 工程概要マスター table through 工程概要マスターTableAccessor on the shared
 * Db.PostgreSQL connection. GetData looks up one 工程概要ID and GetDatas reads every row; both bracket
 * the query with Connect and a Disconnect in finally. _GetDatas and InsertData leave connection
 * handling to the caller, so they are meant for code that already holds the connection open. A
 * failed select or an insert count of -1 becomes an exception naming the table. A query that
 * succeeds with no rows gives a blank object or an empty list.
 */
using System;
using System.Windows.Forms;
using Npgsql;

using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Defines.Constants;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;

using Db=CommonClassLib.Globals.Accessor.Db;

namespace CommonProcessLib.Process
{
	/// <summary>
	/// 工程概要マスター情報クラス
	/// </summary>
    public class ProcessOutline
    {
		/// <summary>
		/// データを取得
		/// </summary>
		/// <param name="工程概要ID"></param>
		/// <returns>データ</returns>
        public static 工程概要マスターTableDataSetType GetData(string 工程概要ID)
        {
            Db.PostgreSQL.Connect();
            try
            {
				// If 工程概要ID matches nothing, this newly built blank instance is what the caller
				// gets.
				工程概要マスターTableDataSetType data = new 工程概要マスターTableDataSetType();
                工程概要マスターTableAccessor ItemAccessor = new 工程概要マスターTableAccessor(Db.PostgreSQL);

				//取得
				if ( !ItemAccessor.SelectByKey(工程概要ID) )
				{
					throw new Exception(String.Format("{0}から工程概要ID[{1}]の工程概要情報取得に失敗しました。", 工程概要マスターTable.TableName, 工程概要ID));
				}
                // Only row 0 is copied out; if more rows matched, the others are dropped.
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
                // Disconnect runs whether the method returns or throws, so the shared connection
                // is not left open by this call.
                Db.PostgreSQL.Disconnect();
            }          
        }


		/// <summary>
		/// 全データを取得
		/// </summary>
		/// <returns>リスト</returns>
        public static System.Collections.Generic.List<工程概要マスターTableDataSetType> GetDatas()
        {
            Db.PostgreSQL.Connect();
            try
            {
                System.Collections.Generic.List<工程概要マスターTableDataSetType> data = new System.Collections.Generic.List<工程概要マスターTableDataSetType>();
                工程概要マスターTableAccessor ItemAccessor = new 工程概要マスターTableAccessor(Db.PostgreSQL);

				//全ての工程概要マスタを抽出する
                if (ItemAccessor.SelectAll() == false)
                {
					throw new Exception(String.Format("{0}からの工程概要情報取得に失敗しました。", 工程概要マスターTable.TableName));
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
		/// 全データを取得(接続なし)
		/// </summary>
		/// <returns></returns>
        public static System.Collections.Generic.List<工程概要マスターTableDataSetType> _GetDatas()
        {
            // Works the same way as GetDatas, with the same select and the same empty-list result,
            // but the caller owns Connect and Disconnect.
            try
            {
                System.Collections.Generic.List<工程概要マスターTableDataSetType> data = new System.Collections.Generic.List<工程概要マスターTableDataSetType>();
                工程概要マスターTableAccessor ItemAccessor = new 工程概要マスターTableAccessor(Db.PostgreSQL);

				//全ての工程概要マスタを抽出する
                if (ItemAccessor.SelectAll() == false)
                {
					throw new Exception(String.Format("{0}からの工程概要情報取得に失敗しました。", 工程概要マスターTable.TableName));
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
		/// DataRowからデータを追加する
		/// </summary>
		/// <param name="data">Row</param>
		/// <returns></returns>
		public static bool InsertData(工程概要マスターTableDataSetType data)
		{
			try
			{
				// A false result only ever means the argument was null; a failed insert throws
				// instead.
				if (data == null) return false;

				工程概要マスターTableAccessor ItemAccessor = new 工程概要マスターTableAccessor(Db.PostgreSQL);

				//追加
				int insertItemCnt = ItemAccessor.Insert(data);
				// The accessor signals failure with -1; a result of 0 or more counts as success.
				if (insertItemCnt == -1)
				{
					throw new Exception(String.Format("{0}から工程概要情報の登録に失敗しました。", 工程概要マスターTable.TableName));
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
