// Stand-in for Atalasoft.Imaging.Codec.ImageDecoder of the Atalasoft imaging library: not the real library.
using System.IO;

namespace Atalasoft.Imaging.Codec
{
    /// <summary>Reads the frames (pages) of an image file.</summary>
    public abstract class ImageDecoder
    {
        public abstract int GetFrameCount(Stream stream);

        /// <summary>Reads frame frameIndex (0 = first).</summary>
        public abstract AtalaImage Read(Stream stream, int frameIndex);
    }
}
