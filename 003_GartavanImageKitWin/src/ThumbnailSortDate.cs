namespace Gartavan.ImageKit.Win
{
    /// <summary>
    /// サムネイル画像をソートする日付の種類を指定する列挙値です。
    /// </summary>
    public enum ThumbnailSortDate
    {
        /// <summary>
        /// 作成日付
        /// </summary>
        CreationTime = 0,
        /// <summary>
        /// 更新日付
        /// </summary>
        LastWriteTime = 1,
        /// <summary>
        /// 参照日付
        /// </summary>
        LastAccessTime = 2,
    }
}
