namespace Gartavan.ImageKit.Win
{
    /// <summary>
    /// サムネイルのスクロールの方向を指定する列挙値です。
    /// </summary>
    public enum ThumbnailScrollDirection
    {
        /// <summary>
        /// 垂直
        /// </summary>
        Vertical = 0,
        /// <summary>
        /// 水平
        /// </summary>
        Horizontal = 1,
    }
}
