namespace Gartavan.ImageKit
{
    /// <summary>
    /// How <see cref="IkFile.SaveImageToFile"/> writes a TIFF page.
    /// </summary>
    public enum SaveFileType
    {
        /// <summary>
        /// 1 bit per pixel with CCITT G4 compression. Pixels darker than mid grey become black.
        /// </summary>
        SF_TIFF_MONO_G4 = 0,
        /// <summary>
        /// 24-bit RGB with LZW compression.
        /// </summary>
        SF_TIFF_BY_DEVICE = 1,
    }
}
