using System;

namespace CommonProcessLib.Types
{
	/// <summary>
	/// 塗装仕様データクラス
	/// </summary>
	public class CoatingSpecificationData : IDisposable
	{
		/// <summary>
		/// 塗装仕様データ
		/// </summary>
		protected CommonClassLib.Types.Db.Tables.PostgreSQL.塗装仕様マスターTableDataSetType _塗装仕様 = null;
		/// <summary>
		/// 塗装仕様データ取得
		/// </summary>
		/// <returns>塗装仕様データ</returns>
		public CommonClassLib.Types.Db.Tables.PostgreSQL.塗装仕様マスターTableDataSetType Get塗装仕様()
		{
			// Returns the stored reference as is; null until a constructor or Set塗装仕様 supplies a
			// value, and null again after Dispose.
			return _塗装仕様;
		}
		/// <summary>
		/// 塗装仕様データ設定
		/// </summary>
		/// <param name="塗装仕様">塗装仕様データ</param>
		public void Set塗装仕様(CommonClassLib.Types.Db.Tables.PostgreSQL.塗装仕様マスターTableDataSetType 塗装仕様)
		{
			_塗装仕様 = 塗装仕様;
		}

		/// <summary>
		/// CoatingSpecificationDataインスタンス生成
		/// </summary>
		public CoatingSpecificationData()
		{
		}

		/// <summary>
		/// CoatingSpecificationDataインスタンス生成
		/// </summary>
		/// <param name="塗装仕様">塗装仕様データ</param>
		public CoatingSpecificationData(CommonClassLib.Types.Db.Tables.PostgreSQL.塗装仕様マスターTableDataSetType 塗装仕様)
		{
			_塗装仕様 = 塗装仕様;
		}

		/// <summary>
		/// リソース解放処理
		/// </summary>
		public void Dispose()
		{
			// Dispose only drops the reference; the row object itself is left untouched and the
			// instance stays usable through Set塗装仕様.
			_塗装仕様 = null;
		}
	}
}
