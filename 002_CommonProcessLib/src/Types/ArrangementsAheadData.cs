using System;

namespace CommonProcessLib.Types
{
	/// <summary>
	/// 手配先データクラス
	/// </summary>
	public class ArrangementsAheadData : IDisposable
	{
		/// <summary>
		/// 手配先データ
		/// </summary>
		protected CommonClassLib.Types.Db.Tables.PostgreSQL.手配先マスターTableDataSetType _手配先 = null;
		/// <summary>
		/// 手配先データ取得
		/// </summary>
		/// <returns>手配先データ</returns>
		public CommonClassLib.Types.Db.Tables.PostgreSQL.手配先マスターTableDataSetType Get手配先()
		{
			// Returns the stored reference; null until set and again after Dispose.
			return _手配先;
		}
		/// <summary>
		/// 手配先データ設定
		/// </summary>
		/// <param name="手配先">手配先データ</param>
		public void Set手配先(CommonClassLib.Types.Db.Tables.PostgreSQL.手配先マスターTableDataSetType 手配先)
		{
			_手配先 = 手配先;
		}

		/// <summary>
		/// ArrangementsAheadDataインスタンス生成
		/// </summary>
		public ArrangementsAheadData()
		{
		}


		/// <summary>
		/// ArrangementsAheadDataインスタンス生成
		/// </summary>
		/// <param name="手配先">手配先データ</param>
		public ArrangementsAheadData(CommonClassLib.Types.Db.Tables.PostgreSQL.手配先マスターTableDataSetType 手配先)
		{
			_手配先 = 手配先;
		}

		/// <summary>
		/// リソース解放処理
		/// </summary>
		public void Dispose()
		{
			// Only the reference is released; the instance can be filled again with Set手配先.
			_手配先 = null;
		}
	}
}
