/*
 * Fetches rows of the 日報データテーブル table through 日報データテーブルTableAccessor on the shared Db.PostgreSQL
 * connection, either for one 社員ID and time range or for the whole table. The range methods differ
 * only in which accessor select they call: SelectByIdAndDay, SelectByIdAndDay2, or
 * SelectByIdAndDay3 with extra SQL text from the caller. Each wraps a false select result in an
 * exception; otherwise it returns the accessor's full row list, which is empty when no rows
 * matched. Every method except GetDataForNoConnect opens the shared connection at the start and
 * closes it in finally. GetDataForNoConnect expects an already-open connection and leaves it open.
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
	/// 日報データ取得クラス
	/// </summary>
    public class DailyReportDataInfo
    {
		/// <summary>
		/// 指定された日付・時刻間の日報リストを取得する
		/// </summary>
		/// <returns></returns>
		public static System.Collections.Generic.List<日報データテーブルTableDataSetType> GetDatasBy(int 社員ID, DateTime 開始時刻, DateTime 終了時刻)
        {
            // Opened outside the try, so Disconnect in finally is reached only after Connect has
            // returned.
            Db.PostgreSQL.Connect();
            try
            {
                // Returned as it is when the select succeeds with zero rows, so callers see an
                // empty list, not null, for a period with no reports.
                System.Collections.Generic.List<日報データテーブルTableDataSetType> data = new System.Collections.Generic.List<日報データテーブルTableDataSetType>();
                日報データテーブルTableAccessor ItemAccessor = new 日報データテーブルTableAccessor(Db.PostgreSQL);

				//社員IDと時刻で日報を抽出する
                if (ItemAccessor.SelectByIdAndDay(社員ID, 開始時刻, 終了時刻) == false)
                {
                    // The message embeds the 社員ID and both times in DateTime's default string
                    // form, so the failing range can be read from the exception.
                    throw new Exception(String.Format("{0}から社員ID[{1}]、開始時刻[{2}]終了時刻[{3}]の社員情報取得に失敗しました。", 日報データテーブルTable.TableName, 社員ID, 開始時刻, 終了時刻));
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


		/// <summary>
		/// 指定された日付・時刻間の日報リストを取得する
		/// </summary>
		/// <returns></returns>
		public static System.Collections.Generic.List<日報データテーブルTableDataSetType> GetDatasByForRepetition(int 社員ID, DateTime 開始時刻, DateTime 終了時刻, string appendSQL)
		{
			// Same flow as GetDatasBy, but the select is SelectByIdAndDay3 and receives appendSQL
			// unchanged; what that text does to the query is decided inside the accessor.
			Db.PostgreSQL.Connect();
			try
			{
				System.Collections.Generic.List<日報データテーブルTableDataSetType> data = new System.Collections.Generic.List<日報データテーブルTableDataSetType>();
				日報データテーブルTableAccessor ItemAccessor = new 日報データテーブルTableAccessor(Db.PostgreSQL);

				//社員IDと時刻で日報を抽出する
				if (ItemAccessor.SelectByIdAndDay3(社員ID, 開始時刻, 終了時刻, appendSQL) == false)
				{
					// The message reports only the 社員ID and range; appendSQL does not appear in
					// it.
					throw new Exception(String.Format("{0}から社員ID[{1}]、開始時刻[{2}]終了時刻[{3}]の社員情報取得に失敗しました。", 日報データテーブルTable.TableName, 社員ID, 開始時刻, 終了時刻));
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
        /// 指定された日付・時刻間の日報リストを取得する
        /// </summary>
        /// <returns></returns>
        public static System.Collections.Generic.List<日報データテーブルTableDataSetType> GetDatasByForNULL(int 社員ID, DateTime 開始時刻, DateTime 終了時刻)
        {
            // Uses SelectByIdAndDay2 instead of SelectByIdAndDay; otherwise the connect, select,
            // empty-list and disconnect steps match GetDatasBy.
            Db.PostgreSQL.Connect();
            try
            {
                System.Collections.Generic.List<日報データテーブルTableDataSetType> data = new System.Collections.Generic.List<日報データテーブルTableDataSetType>();
                日報データテーブルTableAccessor ItemAccessor = new 日報データテーブルTableAccessor(Db.PostgreSQL);

                //社員IDと時刻で日報を抽出する
                if (ItemAccessor.SelectByIdAndDay2(社員ID, 開始時刻, 終了時刻) == false)
                {
                    throw new Exception(String.Format("{0}から社員ID[{1}]、開始時刻[{2}]終了時刻[{3}]の社員情報取得に失敗しました。", 日報データテーブルTable.TableName, 社員ID, 開始時刻, 終了時刻));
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
        /// 全ての日報リストを取得する
        /// </summary>
        /// <returns></returns>
        public static System.Collections.Generic.List<日報データテーブルTableDataSetType> GetData()
        {
            // Unfiltered read of the whole table through SelectAll, with the same
            // connect-and-disconnect bracket as the range methods.
            Db.PostgreSQL.Connect();
            try
            {
                System.Collections.Generic.List<日報データテーブルTableDataSetType> data = new System.Collections.Generic.List<日報データテーブルTableDataSetType>();
                日報データテーブルTableAccessor ItemAccessor = new 日報データテーブルTableAccessor(Db.PostgreSQL);

                //全ての日報を抽出する
                if (ItemAccessor.SelectAll() == false)
                {
                    throw new Exception(String.Format("{0}からの日報データテーブル情報取得に失敗しました。", 日報データテーブルTable.TableName));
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
		/// 指定された日付・時刻間の日報リストを取得する(接続なし)
		/// </summary>
		/// <returns></returns>
		public static System.Collections.Generic.List<日報データテーブルTableDataSetType> GetDataForNoConnect(int 社員ID, DateTime 開始時刻, DateTime 終了時刻)
        {
            // Runs the same SelectByIdAndDay query as GetDatasBy but without Connect or
            // Disconnect. The shared connection must already be open and stays open afterwards,
            // which lets a caller run several reads on one connection.
            try
            {
                System.Collections.Generic.List<日報データテーブルTableDataSetType> data = new System.Collections.Generic.List<日報データテーブルTableDataSetType>();
                日報データテーブルTableAccessor ItemAccessor = new 日報データテーブルTableAccessor(Db.PostgreSQL);

				//社員IDと時刻で日報を抽出する
				bool ret = ItemAccessor.SelectByIdAndDay(社員ID, 開始時刻, 終了時刻);
                // Unlike GetDatasBy, the failure message here carries only the table name, not the
                // 社員ID or the times.
                if (ret == false)
                {
                    throw new Exception(String.Format("{0}からの日報データテーブル情報取得に失敗しました。", 日報データテーブルTable.TableName));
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
    }
}
