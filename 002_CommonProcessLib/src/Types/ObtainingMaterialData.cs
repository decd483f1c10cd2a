/*
 * Wraps a reference to one 入手資料マスター row with get and set methods. The reference is null after the
 * parameterless constructor and after Dispose, which only drops it, so Get入手資料 then returns null.
 */
using CommonClassLib.Types.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Types
{
	/// <summary>
	/// 入手資料マスターのデータを保持するクラスです。
	/// </summary>
	public class ObtainingMaterialData : System.IDisposable
	{
		#region メンバ変数
		protected 入手資料マスターTableDataSetType _入手資料;
		public 入手資料マスターTableDataSetType Get入手資料()
		{
			return this._入手資料;
		}
		public void Set入手資料(入手資料マスターTableDataSetType 入手資料)
		{
			this._入手資料 = 入手資料;
		}
		#endregion

		#region コンストラクタ
		public ObtainingMaterialData()
		{

		}

		public ObtainingMaterialData(入手資料マスターTableDataSetType 入手資料)
		{
			this._入手資料 = 入手資料;
		}
		#endregion

		#region IDisposable メンバ
		public void Dispose()
		{
			this._入手資料 = null;
		}
		#endregion
	}
}
