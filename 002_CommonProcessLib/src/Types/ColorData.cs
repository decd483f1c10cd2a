using System;
using CommonClassLib.Types.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Types
{
    /// <summary>
    /// 色テーブルデータ
    /// </summary>
    public class ColorData : IDisposable
    {
        #region　色マスター

        /// <summary>
        /// Stays null until it is set through the constructor or Set色.
        /// </summary>
        protected 色マスターTableDataSetType _色;

        /// <summary>
        /// 色マスター
        /// </summary>
        /// <returns>色マスター</returns>
        public 色マスターTableDataSetType Get色()
        {
            return this._色;
        }
        /// <summary>
        /// 色マスター
        /// </summary>
        /// <param name="色">色マスター</param>
        public void Set色(色マスターTableDataSetType 色)
        {
            this._色 = 色;
        }

        #endregion

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ColorData()
        {
        }
        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="色">色マスター</param>
        public ColorData(色マスターTableDataSetType 色)
        {
            // Stores the reference it is given, so both sides share the same record.
            this._色 = 色;
        }

        /// <summary>
        /// リソース解放
        /// </summary>
        public void Dispose()
        {
            // Dispose only drops the reference; Set色 can assign a new record afterwards.
            this._色 = null;
        }
    }
}
