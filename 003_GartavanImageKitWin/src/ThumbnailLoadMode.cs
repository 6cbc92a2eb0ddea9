namespace Gartavan.ImageKit.Win
{
    /// <summary>
    /// サムネイルクラスの読み込み方法を指定する列挙値です。
    /// </summary>
    public enum ThumbnailLoadMode
    {
        /// <summary>
        /// 非同期でイメージを読み込みます。
        /// </summary>
        LoadFile = 0,
        /// <summary>
        /// 非同期でイメージを読み込みます。
        /// また、<see cref="ThumbnailLoadEventArgs.Note"/>に画像のファイル名を結合し表示します。
        /// </summary>
        LoadFileDisplay = 1,
        /// <summary>
        /// <para>
        /// <see cref="Gartavan.ImageKit.File.ImageMultiData"/>を使用し
        /// 非同期で画像を読み込みます。
        /// </para>
        /// <para>
        /// <see cref="ThumbnailControl.ImageMultiData"/>にイメージを追加した後に
        /// <see cref="ThumbnailControl.LoadFiles"/>メソッドを実行してください。
        /// </para> 
        /// </summary>
        LoadMulti = 2,
        /// <summary>
        /// <para>
        /// <see cref="Gartavan.ImageKit.File.ImageMultiData"/>を使用し
        /// 非同期で画像を読み込みます。
        /// </para>
        /// <para>
        /// <see cref="ThumbnailControl.ImageMultiData"/>にイメージを追加した後に
        /// <see cref="ThumbnailControl.LoadFiles"/>メソッドを実行してください。
        /// </para>
        /// また、<see cref="ThumbnailLoadEventArgs.Note"/>に画像の<see cref="Gartavan.ImageKit.File.ImageMultiData.Comment"/>プロパティを表示します。
        /// </summary>
        LoadMultiDisplay = 3,
        /// <summary>
        /// <para>
        /// <see cref="ThumbnailControl.Images"/>のイメージを非同期で読み込みます。このときイメージのプロパティを
        /// <see cref="ThumbnailLoadEventArgs.Note"/>に表示します。
        /// </para>
        /// <para>
        /// <see cref="ThumbnailLoadEventArgs.Note"/>には、<see cref="System.Windows.Forms.PictureBox.Tag"/>に格納されている値か、設定された画像のファイル名のファイル情報の作成日時、ファイル名が表示されます。
        /// </para>
        /// </summary>
        LoadImageProperty = 4,
    }
}
