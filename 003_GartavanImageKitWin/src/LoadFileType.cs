namespace Gartavan.ImageKit
{
    /// <summary>
    /// How <see cref="IkFile.LoadImageFromFile"/> reads a file.
    /// </summary>
    public enum LoadFileType
    {
        /// <summary>
        /// Reads the page count and the header of page LoadPage, and decodes that page.
        /// </summary>
        LF_NORMAL = 0,
        /// <summary>
        /// Reads the page count and the header of page LoadPage, and decodes nothing.
        /// </summary>
        LF_PAGE_BY_PAGE = 1,
    }
}
