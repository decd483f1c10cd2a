/*
 * Static lookups and updates of メーカーマスター rows, made through メーカーマスターTableAccessor over the shared
 * global PostgreSQL connection. GetData, GetNameData, GetBushoData and GetDatas open that
 * connection themselves and close it in finally. _GetData, _GetDatas, InsertData and DeleteData
 * neither open nor close it, so they need a connection the caller has already opened. Every method
 * turns an accessor failure into an Exception and rethrows any exception it catches.
 */
using System;
using System.Collections.Generic;
using static CommonClassLib.Globals;
using CommonClassLib.Types;
using CommonClassLib.Types.Db;
using CommonClassLib.Types.Db.Tables;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Const.Db.Tables;
using CommonClassLib.Accessor.Db;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Process
{
	/// <summary>
	/// メーカーマスター情報を取得するクラスです。
	/// </summary>
	public class Manufacturer
	{
		#region static メソッド
		public static List<メーカーマスターTableDataSetType> GetData(int 顧客ID)
		{
			// Connect runs before the try, so if Connect throws, the Disconnect in finally is not
			// reached.
			Accessor.Db.PostgreSQL.Connect();
			try
			{
				List<メーカーマスターTableDataSetType> data = new List<メーカーマスターTableDataSetType>();

				メーカーマスターTableAccessor accessor = new メーカーマスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);

				// A false result from the select throws; a successful select that finds no rows is
				// not an error.
				if (!accessor.SelectByKey(顧客ID)) { throw new Exception(String.Format("{0}から顧客ID[{1}]のメーカー情報取得に失敗しました。", メーカーマスターTable.TableName, 顧客ID)); }

				// With no rows, the freshly made empty list is returned, so callers get an empty
				// list rather than null.
				if (accessor.getData().Count > 0) { data = accessor.getData(); }

				return data;
			}
			catch (Exception e)
			{
				throw e;
			}
			finally
			{
				// Disconnect runs whether the lookup returns or throws.
				CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
			}
		}

		public static List<メーカーマスターTableDataSetType> GetNameData(int 顧客ID,string メーカー名)
		{
			Accessor.Db.PostgreSQL.Connect();
			try
			{
				List<メーカーマスターTableDataSetType> data = new List<メーカーマスターTableDataSetType>();

				メーカーマスターTableAccessor accessor = new メーカーマスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);

				if (!accessor.SelectByKeyName(顧客ID, メーカー名)) { throw new Exception(String.Format("{0}からメーカー名[{1}]のメーカー情報取得に失敗しました。", メーカーマスターTable.TableName, メーカー名)); }

				if (accessor.getData().Count > 0) { data = accessor.getData(); }

				return data;
			}
			catch (Exception e)
			{
				throw e;
			}
			finally
			{
				CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
			}
		}
		public static List<メーカーマスターTableDataSetType> GetBushoData()
		{
			Accessor.Db.PostgreSQL.Connect();
			try
			{
				List<メーカーマスターTableDataSetType> data = new List<メーカーマスターTableDataSetType>();

				メーカーマスターTableAccessor accessor = new メーカーマスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);

				if (!accessor.SelectByBushoName()) { throw new Exception(String.Format("メーカー部署情報取得に失敗しました。", メーカーマスターTable.TableName, "")); }

				if (accessor.getData().Count > 0) { data = accessor.getData(); }

				return data;
			}
			catch (Exception e)
			{
				throw e;
			}
			finally
			{
				CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
			}
		}

		/// <summary>
		/// Uses the caller's open connection. When no row matches, it returns a new empty
		/// メーカーマスターTableDataSetType rather than null, so callers must check its contents instead of
		/// testing for null.
		/// </summary>
		public static メーカーマスターTableDataSetType _GetData(int 顧客ID, string メーカーID)
		{
			try
			{
				メーカーマスターTableDataSetType data = new メーカーマスターTableDataSetType();

				メーカーマスターTableAccessor accessor = new メーカーマスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);

				if (!accessor.SelectByKey(顧客ID, メーカーID)) { throw new Exception(String.Format("{0}から顧客ID[{1}]のメーカーマスター情報取得に失敗しました。", メーカーマスターTable.TableName, メーカーID)); }

				// If the key matches several rows, only the first is kept.
				if (accessor.getData().Count > 0) { data = accessor.getData(0); }

				return data;
			}
			catch (Exception e)
			{
				throw e;
			}
		}

		public static List<メーカーマスターTableDataSetType> GetDatas()
		{
			Accessor.Db.PostgreSQL.Connect();
			try
			{
				List<メーカーマスターTableDataSetType> data = new List<メーカーマスターTableDataSetType>();

				メーカーマスターTableAccessor accessor = new メーカーマスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);

				if (!accessor.SelectAll()) { throw new Exception(String.Format("{0}からのメーカー情報取得に失敗しました。", メーカーマスターTable.TableName)); }

				if (accessor.getData().Count > 0) { data = accessor.getData(); }

				return data;
			}
			catch (Exception e)
			{
				throw e;
			}
			finally
			{
				CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
			}
		}

		/// <summary>
		/// Runs the same query as GetDatas, but on the connection the caller already holds open.
		/// </summary>
		public static List<メーカーマスターTableDataSetType> _GetDatas()
		{
			try
			{
				List<メーカーマスターTableDataSetType> data = new List<メーカーマスターTableDataSetType>();

				メーカーマスターTableAccessor accessor = new メーカーマスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);

				if (!accessor.SelectAll()) { throw new Exception(String.Format("{0}からのメーカー情報取得に失敗しました。", メーカーマスターTable.TableName)); }

				if (accessor.getData().Count > 0) { data = accessor.getData(); }

				return data;
			}
			catch (Exception e)
			{
				throw e;
			}
		}


		public static bool InsertData(メーカーマスターTableDataSetType data)
		{
			try
			{
				// A null record returns false without touching the database.
				if (data == null) { return false; }

				メーカーマスターTableAccessor accessor = new メーカーマスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
				int count = accessor.Insert(data);
				// Only -1 counts as failure; any other count returns true.
				if (count == -1) { throw new Exception(String.Format("{0}からメーカー情報の登録に失敗しました。", メーカーマスターTable.TableName)); }

				return true;
			}
			catch (Exception e)
			{
				throw e;
			}
		}

		public static bool DeleteData(int kokyakuId, string makerId)
		{
			try
			{
				メーカーマスターTableAccessor accessor = new メーカーマスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
				int count = accessor.DeleteByKey(kokyakuId, makerId);
				// Any count other than -1, including 0 when nothing matched, is reported as
				// success.
				if (count == -1) { throw new Exception(String.Format("{0}からメーカー情報の削除に失敗しました。", メーカーマスターTable.TableName)); }

				return true;
			}
			catch (Exception e)
			{
				throw e;
			}
		}
		#endregion
	}
}
