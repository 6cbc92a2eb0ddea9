namespace Gartavan.ImageKit.Win
{
    /// <summary>
    /// サムネイルの表示スタイルを指定する列挙値です。
    /// </summary>
    public enum ThumbnailStyle
    {
        /// <summary>
        /// ボタン
        /// </summary>
        Button = 0,
        /// <summary>
        /// フィルム
        /// </summary>
        Film = 1,
        /// <summary>
        /// ユーザー定義
        /// </summary>
        Custom = 2,
    }
}
