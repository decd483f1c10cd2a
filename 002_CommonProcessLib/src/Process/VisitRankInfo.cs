/*
 * Reads rows of the 訪問ランクマスター table through 訪問ランクマスターTableAccessor on the shared Db.PostgreSQL
 * connection. GetData and GetData2 run the same key lookup and return the first matching row, or a
 * blank object if none match. GetData opens and closes the connection itself, while GetData2 uses
 * a connection the caller has already opened and leaves it open. GetDatas returns every row, as an
 * empty list when the table has none. In each method a false select result is raised as an
 * exception.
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
	/// 訪問ランクマスター情報クラス
	/// </summary>
    public class VisitRankInfo
    {
		/// <summary>
		/// データを取得
		/// </summary>
		/// <param name="訪問ランクID"></param>
		/// <returns></returns>
        public static 訪問ランクマスターTableDataSetType GetData(string 訪問ランクID)
        {
            Db.PostgreSQL.Connect();
            try
            {
				// Blank instance handed back when the ID matches no row.
				訪問ランクマスターTableDataSetType data = new 訪問ランクマスターTableDataSetType();
                訪問ランクマスターTableAccessor ItemAccessor = new 訪問ランクマスターTableAccessor(Db.PostgreSQL);

				//取得
				if ( !ItemAccessor.SelectByKey(訪問ランクID) )
				{
					throw new Exception(String.Format("{0}から訪問ランクID[{1}]と訪問ランクID[{2}]の訪問ランク情報取得に失敗しました。", 訪問ランクマスターTable.TableName, 訪問ランクID, 訪問ランクID));
				}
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
                Db.PostgreSQL.Disconnect();
            }          
        }


		/// <summary>
		/// データを取得(接続なし)
		/// </summary>
		/// <param name="訪問ランクID"></param>
		/// <returns></returns>
        public static 訪問ランクマスターTableDataSetType GetData2(string 訪問ランクID)
        {
			// Same steps as GetData without Connect and Disconnect, so it fits lookups made in a
			// loop or alongside other queries on an already-open connection.
			try
			{
				訪問ランクマスターTableDataSetType data = new 訪問ランクマスターTableDataSetType();
				訪問ランクマスターTableAccessor ItemAccessor = new 訪問ランクマスターTableAccessor(Db.PostgreSQL);

				//取得
				if (!ItemAccessor.SelectByKey(訪問ランクID))
				{
					throw new Exception(String.Format("{0}から訪問ランクID[{1}]と訪問ランクID[{2}]の訪問ランク情報取得に失敗しました。", 訪問ランクマスターTable.TableName, 訪問ランクID, 訪問ランクID));
				}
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
        }


		/// <summary>
		/// 訪問ランクの全データを取得
		/// </summary>
		/// <returns>リスト</returns>
        public static System.Collections.Generic.List<訪問ランクマスターTableDataSetType> GetDatas()
        {
            Db.PostgreSQL.Connect();
            try
            {
                // Stays empty and is returned when SelectAll succeeds with no rows.
                System.Collections.Generic.List<訪問ランクマスターTableDataSetType> data = new System.Collections.Generic.List<訪問ランクマスターTableDataSetType>();
                訪問ランクマスターTableAccessor ItemAccessor = new 訪問ランクマスターTableAccessor(Db.PostgreSQL);

                //全ての訪問ランクマスタを抽出する
                if (ItemAccessor.SelectAll() == false)
                {
                    throw new Exception(String.Format("{0}からの訪問ランク情報取得に失敗しました。", 訪問ランクマスターTable.TableName));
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
                // Closes the shared connection on both the return path and the exception path.
                Db.PostgreSQL.Disconnect();
            }
        }
    }
}
