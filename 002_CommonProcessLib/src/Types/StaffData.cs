using System;

namespace CommonProcessLib.Types
{
	/// <summary>
	/// 所員データクラス
	/// </summary>
	public class StaffData : IDisposable
	{
		/// <summary>
		/// 所員データ
		/// </summary>
		protected CommonClassLib.Types.Db.Tables.PostgreSQL.社員マスターTableDataSetType _社員 = null;
		/// <summary>
		/// 所員情報データ
		/// </summary>
		protected CommonClassLib.Types.Db.Tables.PostgreSQL.社員情報マスターTableDataSetType _社員情報 = null;
		/// <summary>
		/// 所員データ取得
		/// </summary>
		/// <returns>所員データ</returns>
		public CommonClassLib.Types.Db.Tables.PostgreSQL.社員マスターTableDataSetType Get社員()
		{
			// Either field may be null independently; the two setters and the two-argument
			// constructor do not require both to be set.
			return _社員;
		}
		/// <summary>
		/// 所員データ設定
		/// </summary>
		/// <param name="社員">所員データ</param>
		public void Set社員(CommonClassLib.Types.Db.Tables.PostgreSQL.社員マスターTableDataSetType 社員)
		{
			_社員 = 社員;
		}
		/// <summary>
		/// 所員情報データ取得
		/// </summary>
		/// <returns>所員情報データ</returns>
		public CommonClassLib.Types.Db.Tables.PostgreSQL.社員情報マスターTableDataSetType Get社員情報()
		{
			return _社員情報;
		}
		/// <summary>
		/// 所員情報データ設定
		/// </summary>
		/// <param name="社員情報">所員情報データ</param>
		public void Set社員情報(CommonClassLib.Types.Db.Tables.PostgreSQL.社員情報マスターTableDataSetType 社員情報)
		{
			_社員情報 = 社員情報;
		}

		/// <summary>
		/// StaffDataインスタンス生成
		/// </summary>
		public StaffData()
		{
		}

		/// <summary>
		/// StaffDataインスタンス生成
		/// </summary>
		/// <param name="社員">所員データ</param>
		/// <param name="社員情報">所員情報データ</param>
		public StaffData(CommonClassLib.Types.Db.Tables.PostgreSQL.社員マスターTableDataSetType 社員, CommonClassLib.Types.Db.Tables.PostgreSQL.社員情報マスターTableDataSetType 社員情報)
		{
			_社員 = 社員;
			_社員情報 = 社員情報;
		}

		/// <summary>
		/// リソース解放処理
		/// </summary>
		public void Dispose()
		{
			// Both references are cleared, so after Dispose both getters return null until set
			// again.
			_社員 = null;
			_社員情報 = null;
		}
	}
}
