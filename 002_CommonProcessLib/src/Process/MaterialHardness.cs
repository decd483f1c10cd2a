/*
 * Reads and inserts rows of the 材質硬度マスター table through 材質硬度マスターTableAccessor on the shared
 * Db.PostgreSQL connection. GetData returns the row for one 材質硬度ID and GetDatas returns all rows;
 * each opens the connection first and closes it in finally. _GetDatas and InsertData skip both
 * steps and rely on a connection the caller has already opened. A false result from the accessor
 * becomes an exception, while a successful query with no rows yields a blank object or an empty
 * list.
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
	/// 材質硬度マスター情報クラス
	/// </summary>
	public class MaterialHardness
	{
		/// <summary>
		/// データを取得
		/// </summary>
		/// <param name="材質硬度ID"></param>
		/// <returns>データ</returns>
		public static 材質硬度マスターTableDataSetType GetData(string 材質硬度ID)
		{
			Db.PostgreSQL.Connect();
			try
			{
				// Blank instance returned when no row has the given ID, so a missing ID is not
				// reported as an error.
				材質硬度マスターTableDataSetType data = new 材質硬度マスターTableDataSetType();
				材質硬度マスターTableAccessor ItemAccessor = new 材質硬度マスターTableAccessor(Db.PostgreSQL);

				//取得
				if (!ItemAccessor.SelectByKey(材質硬度ID))
				{
					throw new Exception(String.Format("{0}から材質硬度ID[{1}]の材質硬度情報取得に失敗しました。", 材質硬度マスターTable.TableName, 材質硬度ID));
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
				// Closes the shared connection on both the return path and the exception path.
				Db.PostgreSQL.Disconnect();
			}
		}


		/// <summary>
		/// 全データを取得
		/// </summary>
		/// <returns>リスト</returns>
		public static System.Collections.Generic.List<材質硬度マスターTableDataSetType> GetDatas()
		{
			Db.PostgreSQL.Connect();
			try
			{
				System.Collections.Generic.List<材質硬度マスターTableDataSetType> data = new System.Collections.Generic.List<材質硬度マスターTableDataSetType>();
				材質硬度マスターTableAccessor ItemAccessor = new 材質硬度マスターTableAccessor(Db.PostgreSQL);

				//全ての材質硬度マスタを抽出する
				if (ItemAccessor.SelectAll() == false)
				{
					throw new Exception(String.Format("{0}からの材質硬度情報取得に失敗しました。", 材質硬度マスターTable.TableName));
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
		public static System.Collections.Generic.List<材質硬度マスターTableDataSetType> _GetDatas()
		{
			// No connection handling: call only while Db.PostgreSQL is connected; the connection
			// is still open on return.
			try
			{
				System.Collections.Generic.List<材質硬度マスターTableDataSetType> data = new System.Collections.Generic.List<材質硬度マスターTableDataSetType>();
				材質硬度マスターTableAccessor ItemAccessor = new 材質硬度マスターTableAccessor(Db.PostgreSQL);

				//全ての材質硬度マスタを抽出する
				if (ItemAccessor.SelectAll() == false)
				{
					throw new Exception(String.Format("{0}からの材質硬度情報取得に失敗しました。", 材質硬度マスターTable.TableName));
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
		public static bool InsertData(材質硬度マスターTableDataSetType data)
		{
			try
			{
				// Null input returns false without a query; only an Insert result of -1 raises an
				// exception, and every other count returns true.
				if (data == null) return false;

				材質硬度マスターTableAccessor ItemAccessor = new 材質硬度マスターTableAccessor(Db.PostgreSQL);

				//追加
				int insertItemCnt = ItemAccessor.Insert(data);
				if (insertItemCnt == -1)
				{
					throw new Exception(String.Format("{0}から材質硬度情報の登録に失敗しました。", 材質硬度マスターTable.TableName));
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
