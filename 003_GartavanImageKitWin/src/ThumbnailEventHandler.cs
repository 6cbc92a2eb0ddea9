namespace Gartavan.ImageKit.Win
{
    /// <summary>
    /// サムネイルのイベントを処理するメソッドを表します。
    /// </summary>
    public delegate void ThumbnailEventHandler(object sender, ThumbnailEventArgs e);
}
