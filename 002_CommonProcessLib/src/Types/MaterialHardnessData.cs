using System;
using CommonClassLib.Types.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Types
{
    /// <summary>
    /// 材質硬度テーブルデータ
    /// </summary>
    public class MaterialHardnessData : IDisposable
    {
        #region　材質硬度マスター

        /// <summary>
        /// Protected so subclasses can reach the record directly; it stays null until it is set.
        /// </summary>
        protected 材質硬度マスターTableDataSetType _材質硬度;

        /// <summary>
        /// 材質硬度マスター
        /// </summary>
        /// <returns>材質硬度マスター</returns>
        public 材質硬度マスターTableDataSetType Get材質硬度()
        {
            return this._材質硬度;
        }
        /// <summary>
        /// 材質硬度マスター
        /// </summary>
        /// <param name="材質硬度">材質硬度マスター</param>
        public void Set材質硬度(材質硬度マスターTableDataSetType 材質硬度)
        {
            this._材質硬度 = 材質硬度;
        }

        #endregion

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public MaterialHardnessData()
        {
        }
        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="材質硬度">材質硬度マスター</param>
        public MaterialHardnessData(材質硬度マスターTableDataSetType 材質硬度)
        {
            // Stores the reference it is given; callers that keep their own reference can still
            // change the same record.
            this._材質硬度 = 材質硬度;
        }

        /// <summary>
        /// リソース解放
        /// </summary>
        public void Dispose()
        {
            // Dispose only drops the reference, so the holder can be reused after Set材質硬度 is
            // called again.
            this._材質硬度 = null;
        }
    }
}
