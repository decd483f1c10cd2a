/*
 * Wraps a reference to one 工程概要マスター row with get and set methods. Set工程概要 stores the reference it
 * is given rather than a copy. The reference is null after the parameterless constructor and after
 * Dispose, which only drops it, so Get工程概要 then returns null.
 */
using System;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
 
namespace CommonProcessLib.Types
{
    /// <summary>
    /// 工程概要マスターのデータを保持するクラスです。
    /// </summary>
    public class ProcessOutlineData : System.IDisposable
    {
        #region メンバ変数
        protected 工程概要マスターTableDataSetType _工程概要;
        public 工程概要マスターTableDataSetType Get工程概要()
        {
            return this._工程概要;
        }
        public void Set工程概要(工程概要マスターTableDataSetType 工程概要)
        {
            this._工程概要 = 工程概要;
        }
        #endregion

        #region コンストラクタ
        public ProcessOutlineData()
		{
			
		}

        public ProcessOutlineData(工程概要マスターTableDataSetType 工程概要)
		{
            this._工程概要 = 工程概要;
		}
		#endregion

        #region IDisposable メンバ
        public void Dispose()
        {
            this._工程概要 = null;
        }
        #endregion
    }
}
