/*
 * Reads the 工程マスター table through 工程マスターTableAccessor: GetDatas returns every row and GetData
 * returns the row for one integer 工程ID. Both open the shared Db.PostgreSQL connection before the
 * query and close it in finally, so neither needs a connection from the caller. A false select
 * result raises an exception naming the table, and an empty result gives an empty list or a blank
 * object.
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
	/// 工程マスター情報クラス
	/// </summary>
    public class WorkMasterInfo
    {
		/// <summary>
		/// 全データを取得
		/// </summary>
		/// <returns></returns>
        public static System.Collections.Generic.List<工程マスターTableDataSetType> GetDatas()
        {
            Db.PostgreSQL.Connect();
            try
            {
				System.Collections.Generic.List<工程マスターTableDataSetType> data = new System.Collections.Generic.List<工程マスターTableDataSetType>();
                工程マスターTableAccessor ItemAccessor = new 工程マスターTableAccessor(Db.PostgreSQL);

				//全ての工程マスタを抽出する
                if (ItemAccessor.SelectAll() == false)
                {
                    throw new Exception(String.Format("{0}からマスタ情報取得に失敗しました。", 工程マスターTable.TableName));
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
                // Closes the shared connection whether SelectAll succeeded or threw.
                Db.PostgreSQL.Disconnect();
            }          

        }


		/// <summary>
		/// 工程IDでデータを取得
		/// </summary>
		/// <param name="工程ID"></param>
		/// <returns></returns>
        public static 工程マスターTableDataSetType GetData(int 工程ID)
        {
            Db.PostgreSQL.Connect();
            try
            {
				// Returned unchanged when no row has this 工程ID, so a missing ID is not an error.
				工程マスターTableDataSetType data = new 工程マスターTableDataSetType();
                工程マスターTableAccessor ItemAccessor = new 工程マスターTableAccessor(Db.PostgreSQL);

				//取得
				if ( !ItemAccessor.SelectByKey(工程ID) )
				{
					throw new Exception(String.Format("{0}から工程ID[{1}]のマスタ情報取得に失敗しました。", 工程マスターTable.TableName, 工程ID));
				}
                // Takes only the first row of the result.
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
    }
}
