using static CommonClassLib.Globals;
using CommonClassLib.Types;
using CommonClassLib.Types.Db;
using CommonClassLib.Types.Db.Tables;
using CommonClassLib.Const.Db.Tables;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Accessor.Db;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Types
{
	// コードの共通化 ADD S
	/// <summary>
	/// ログインユーザーデータクラス
	/// </summary>
	public static class LoginUserData
	{
		// 電子化システム 他部署参照ボタン追加 ADD S
		public static int getID()
		{
			return StaffData.Get社員().社員ID;
		}
		// 電子化システム 他部署参照ボタン追加 ADD E

		// 20160623	品番保存区分を追加 ADD S
		public static string getname()
		{
			return StaffData.Get社員().氏名;
		}
		// 20160623	品番保存区分を追加 ADD E

		public static StaffData StaffData = new StaffData();
	} 
	// コードの共通化 ADD E

}
