namespace Gartavan.ImageKit.Win
{
    /// <summary>
    /// サムネイル読み込みのイベントを処理するメソッドを表します。
    /// </summary>
    public delegate void ThumbnailLoadEventHandler(object sender, ThumbnailLoadEventArgs e);
}
