/*
 * Holds the register form's shared definitions: a default data path, a string for production use,
 * the two modes a screen clear can run in, and a fixed spread index for each detail field.
 */
using CommonProcessLib;
using System.Windows.Forms;

namespace ProcessDirective {
    public partial class RegisterForm : Form {
        /// <summary>
        /// デフォルトパス
        /// </summary>
        private static string DEFAULT_PATH = @"\\fileserver.example\Data";
        /// <summary>
        /// 本稼働時のパス
        /// </summary>
        private static string PRODUCTION_PATH = "production";

        #region 列挙型
        /// <summary>
        /// 画面クリア時のモード
        /// </summary>
        private enum ClearMode {
            ClearButton,
            SearchButton
        }
        #endregion

        #region スプレッドの行目列挙型
        /// <summary>
        /// 行列挙型
        /// </summary>
        private enum RowIndex {
            /// <summary>
            /// 0行目
            /// </summary>
            業務詳細ID = 0,
            /// <summary>
            /// The indexes run from 0 to 10 with no gaps, so each field has one fixed position, and
            /// renumbering one shifts every lookup that uses it.
            /// </summary>
            NO = 1,
            部品名称 = 2,
            データ名 = 3,
            個数 = 4,
            材質硬度 = 5,
            色 = 6,
            表面処理 = 7,
            塗装仕様 = 8,
            手配先 = 9,
            備考 = 10,
        }
        #endregion
    }
}
