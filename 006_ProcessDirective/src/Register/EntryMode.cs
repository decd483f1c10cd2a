namespace ProcessDirective.Register
{
    /// <summary>
    /// 登録モード(false:新規登録, true:参照した指示書の更新)
    /// </summary>
    public class EntryMode
    {
        /// <summary>
        /// 更新モード
        /// </summary>
        private static bool updateMode = false;

        /// <summary>
        /// 登録モードを設定する
        /// </summary>
        /// <param name="mode">true:更新</param>
        public static void setMode(bool mode)
        {
            updateMode = mode;
        }

        /// <summary>
        /// 登録モードを取得する
        /// </summary>
        /// <returns>true:更新</returns>
        public static bool getMode()
        {
            return updateMode;
        }
    }
}
