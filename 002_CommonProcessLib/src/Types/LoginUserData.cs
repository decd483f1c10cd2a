/*
 * Gives static access to the logged-in staff member: getID and getname read 社員ID and 氏名 from
 * Get社員() of the public StaffData field, so they follow whatever StaffData instance that field
 * holds.
 */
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
	/// <summary>
	/// ログインユーザーデータクラス
	/// </summary>
	public static class LoginUserData
	{
		public static int getID()
		{
			return StaffData.Get社員().社員ID;
		}

		public static string getname()
		{
			return StaffData.Get社員().氏名;
		}

		public static StaffData StaffData = new StaffData();
	} 

}
