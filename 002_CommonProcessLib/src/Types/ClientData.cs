/*
 * Holds one 顧客マスター row for passing around; it is set by the constructor or by Set顧客 and read back
 * with Get顧客. Dispose only clears that reference, after which Get顧客 returns null; the class holds
 * no other state.
 */
using System;
using System.Windows.Forms;
using Npgsql;
using CommonClassLib.Types.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Types
{
	/// <summary>
	/// 顧客基本情報データクラス
	/// </summary>
    public class ClientData: IDisposable
    {
        protected 顧客マスターTableDataSetType _顧客;
        public 顧客マスターTableDataSetType Get顧客()
        {
            return _顧客;
        }

        public void Set顧客(顧客マスターTableDataSetType 顧客)
        {
            _顧客 = 顧客;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ClientData()
        {
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="顧客"></param>
        public ClientData(顧客マスターTableDataSetType 顧客)
        {
            _顧客 = 顧客;
        }

        #region IDisposable メンバ

        public void Dispose()
        {
            _顧客=null;
        }
        #endregion
    }
}
