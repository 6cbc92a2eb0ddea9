namespace Gartavan.ImageKit.Win
{
    /// <summary>
    /// サムネイルの外観スタイルを指定する列挙値です。
    /// </summary>
    public enum ThumbnailAppearance
    {
        /// <summary>
        /// フラットスタイル
        /// </summary>
        Flat = 0,
        /// <summary>
        /// ローレイズスタイル
        /// </summary>
        Lowered = 1,
        /// <summary>
        /// レイズスタイル
        /// </summary>
        Raised = 2,
    }
}
