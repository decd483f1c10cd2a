/*
 * Wraps a single 顧客担当者マスター row behind Get顧客担当者 and Set顧客担当者. The parameterless constructor leaves
 * the row null until Set顧客担当者 is called. Dispose releases nothing else; it sets the reference back
 * to null, so Get顧客担当者 returns null afterwards.
 */
using System;
using System.Windows.Forms;
using Npgsql;
using CommonClassLib.Types.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Types
{
	/// <summary>
	/// 顧客担当者情報データクラス
	/// </summary>
    public class ClientPersonInChargeData: IDisposable
    {
        protected 顧客担当者マスターTableDataSetType _顧客担当者;
        public 顧客担当者マスターTableDataSetType Get顧客担当者()
        {
            return _顧客担当者;
        }

        public void Set顧客担当者(顧客担当者マスターTableDataSetType 顧客担当者)
        {
            _顧客担当者 = 顧客担当者;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ClientPersonInChargeData()
        {
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="顧客担当者"></param>
        public ClientPersonInChargeData(顧客担当者マスターTableDataSetType 顧客担当者)
        {
            _顧客担当者 = 顧客担当者;
        }

        #region IDisposable メンバ

        public void Dispose()
        {
            _顧客担当者=null;
        }
        #endregion
    }
}
