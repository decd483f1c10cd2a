namespace CommonProcessLib.Check
{
    /// <summary>
    /// チェック結果タイプクラスのリストインターフェース。
    /// </summary>
    public interface ICheckerResult
    {
        /// <summary>
        /// 未入力か返します。        
        /// </summary>
        /// <remarks>最低一つ該当。</remarks>
        /// <returns>True:最低一つ該当。</returns>	
        bool IsNotInput();

        /// <summary>
        /// 未選択か返します。        
        /// </summary>
        /// <remarks>最低一つ該当。</remarks>
        /// <returns>True:最低一つ該当。</returns>	
        bool IsNotSelect();

        /// <summary>
        /// 日付ではないか返します。     
        /// </summary>
        /// <remarks>最低一つ該当。</remarks>
        /// <returns>True:最低一つ該当。</returns>	
        bool IsNotDate();

        /// <summary>
        /// 桁が足りないか返します。
        /// </summary>
        /// <remarks>最低一つ該当。</remarks>
        /// <returns>True:最低一つ該当。</returns>	
        bool IsNotLengthJust();

        /// <summary>
        /// 桁数を超えているか返します。
        /// </summary>
        /// <remarks>最低一つ該当。</remarks>
        /// <returns>True:最低一つ該当。</returns>	
        bool IsLengthOver();

        /// <summary>
        /// 範囲を超えているか返します。
        /// </summary>
        /// <remarks>最低一つ該当。</remarks>
        /// <returns>True:最低一つ該当。</returns>	
        bool IsRangeOver();

        /// <summary>
        /// 全角半角が含まれているか返します。
        /// </summary>
        /// <remarks>最低一つ該当。</remarks>
        /// <returns>True:最低一つ該当。</returns>	
        bool IsInWide();
    }
}
