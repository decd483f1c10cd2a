/*
 * Wraps a reference to one メーカーマスター row with get and set methods. The reference is null after the
 * parameterless constructor and after Dispose, which only drops it, so Getメーカー then returns null.
 */
using CommonClassLib.Types.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Types
{
	/// <summary>
	/// メーカーマスターのデータを保持するクラスです。
	/// </summary>
	public class ManufacturerData : System.IDisposable
	{
		#region メンバ変数
		protected メーカーマスターTableDataSetType _メーカー;
		public メーカーマスターTableDataSetType Getメーカー()
		{
			return this._メーカー;
		}
		public void Setメーカー(メーカーマスターTableDataSetType メーカー)
		{
			this._メーカー = メーカー;
		}
		#endregion

		#region コンストラクタ
		public ManufacturerData()
		{

		}

		public ManufacturerData(メーカーマスターTableDataSetType メーカー)
		{
			this._メーカー = メーカー;
		}
		#endregion

		#region IDisposable メンバ
		public void Dispose()
		{
			this._メーカー = null;
		}
		#endregion
	}
}
