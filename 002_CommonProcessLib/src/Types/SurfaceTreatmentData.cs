using System;

namespace CommonProcessLib.Types
{
	/// <summary>
	/// 表面処理データクラス
	/// </summary>
	public class SurfaceTreatmentData : IDisposable
	{
		/// <summary>
		/// 表面処理データ
		/// </summary>
		protected CommonClassLib.Types.Db.Tables.PostgreSQL.表面処理マスターTableDataSetType _表面処理 = null;
		/// <summary>
		/// 表面処理データ取得
		/// </summary>
		/// <returns>表面処理データ</returns>
		public CommonClassLib.Types.Db.Tables.PostgreSQL.表面処理マスターTableDataSetType Get表面処理()
		{
			// Returns the stored reference; null until set and again after Dispose.
			return _表面処理;
		}
		/// <summary>
		/// 表面処理データ設定
		/// </summary>
		/// <param name="表面処理">表面処理データ</param>
		public void Set表面処理(CommonClassLib.Types.Db.Tables.PostgreSQL.表面処理マスターTableDataSetType 表面処理)
		{
			_表面処理 = 表面処理;
		}

		/// <summary>
		/// SurfaceTreatmentDataインスタンス生成
		/// </summary>
		public SurfaceTreatmentData()
		{
		}


		/// <summary>
		/// SurfaceTreatmentDataインスタンス生成
		/// </summary>
		/// <param name="表面処理">表面処理データ</param>
		public SurfaceTreatmentData(CommonClassLib.Types.Db.Tables.PostgreSQL.表面処理マスターTableDataSetType 表面処理)
		{
			_表面処理 = 表面処理;
		}

		/// <summary>
		/// リソース解放処理
		/// </summary>
		public void Dispose()
		{
			// Only the reference is released; the row object is not modified.
			_表面処理 = null;
		}
	}
}
