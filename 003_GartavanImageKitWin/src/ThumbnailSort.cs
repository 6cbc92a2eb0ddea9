namespace Gartavan.ImageKit.Win
{
    /// <summary>
    /// サムネイル画像のソート方法を指定する列挙値です。
    /// </summary>
    public enum ThumbnailSort
    {
        /// <summary>
        /// ソートを行いません。
        /// </summary>
        None = 0,
        /// <summary>
        /// ファイル名順
        /// </summary>
        FileName = 1,
        /// <summary>
        /// 日付順
        /// </summary>
        Date = 2,
        /// <summary>
        /// 拡張子順
        /// </summary>
        FileExtName = 3,
        /// <summary>
        /// 拡張子順＋日付順
        /// </summary>
        FileExtDate = 4,
        /// <summary>
        /// ディレクトリ＋ファイル順
        /// </summary>
        DirFileName = 5,
        /// <summary>
        /// ディレクトリ＋日付順
        /// </summary>
        DirDate = 6,
        /// <summary>
        /// ディレクトリ＋拡張子順
        /// </summary>
        DirFileExtName = 7,
        /// <summary>
        /// ディレクトリ＋拡張子順＋日付順
        /// </summary>
        DirFileExtDate = 8,
        /// <summary>
        /// 画像サイズ順
        /// </summary>
        Size = 9,
    }
}
