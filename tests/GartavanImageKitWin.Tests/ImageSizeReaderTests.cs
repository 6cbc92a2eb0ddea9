/*
 * Tests ImageSizeReader.GetSize against 37 x 21 images. Some are saved by System.Drawing in five
 * formats, and some are built byte by byte as a big-endian TIFF, a placeable WMF and an EMF.
 * GetSize must also return false for a text file and for a path that does not exist. Each case
 * writes its bytes to a temp file with TempFile and deletes the file after its asserts.
 */
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using Gartavan.ImageKit.Win;
using Xunit;

namespace GartavanImageKitWin.Tests
{
    public class ImageSizeReaderTests
    {
        /// <summary>
        /// A random name in the temp folder keeps each case in its own file. The caller deletes it.
        /// </summary>
        private static string TempFile(byte[] content)
        {
            string path = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            File.WriteAllBytes(path, content);
            return path;
        }

        /// <summary>
        /// BinaryWriter writes little-endian. With width 2, each value is cast to short unchecked,
        /// so 0xCDD7, which is above short.MaxValue, still writes its low two bytes D7 CD. Any
        /// other width writes 4-byte ints.
        /// </summary>
        private static byte[] LittleEndian(int width, params int[] values)
        {
            var stream = new MemoryStream();
            var writer = new BinaryWriter(stream);
            foreach (int v in values)
            {
                if (width == 2) writer.Write(unchecked((short)v)); else writer.Write(v);
            }
            return stream.ToArray();
        }

        [Theory]
        [InlineData("Bmp")]
        [InlineData("Jpeg")]
        [InlineData("Png")]
        [InlineData("Tiff")]
        [InlineData("Gif")]
        public void GetSize_ReadsSizeOfImagesWrittenBySystemDrawing(string format)
        {
            var stream = new MemoryStream();
            using (var bitmap = new Bitmap(37, 21))
            {
                // Reflection reads the static ImageFormat property with the theory's name, e.g.
                // "Png" gives ImageFormat.Png, so one test covers all five formats.
                bitmap.Save(stream, (ImageFormat)typeof(ImageFormat).GetProperty(format).GetValue(null));
            }
            string path = TempFile(stream.ToArray());
            var reader = new ImageSizeReader();

            Assert.True(reader.GetSize(path));
            if (format == "Gif")
            {
                // GetSize leaves a GIF's size to the caller and sets Retry; the header parser reads it.
                Assert.True(reader.Retry);
                Assert.Equal(Size.Empty, reader.Size);
                Assert.True(ImageSizeReader.Helper.GetGifSizeImpl(reader, path));
            }
            Assert.Equal(new Size(37, 21), reader.Size);
            if (format == "Tiff")
            {
                // A TIFF also fills Sizes, which here must hold exactly one entry, with IsLoad
                // true.
                Assert.True(Assert.Single(reader.Sizes).IsLoad);
            }
            File.Delete(path);
        }

        [Fact]
        public void GetSize_ReadsHandWrittenHeadersAndRejectsOtherFiles()
        {
            // The width is stored as a SHORT and the length as a LONG, so both TIFF field types
            // must be read to get 37 x 21.
            byte[] bigEndianTiff =
            {
                77, 77, 0, 42, 0, 0, 0, 8, 0, 3,
                1, 0, 0, 3, 0, 0, 0, 1, 0, 37, 0, 0, // ImageWidth SHORT 37
                1, 1, 0, 4, 0, 0, 0, 1, 0, 0, 0, 21, // ImageLength LONG 21
                1, 3, 0, 3, 0, 0, 0, 1, 0, 5, 0, 0,  // Compression SHORT 5 (LZW)
                0, 0, 0, 0,
            };
            // Placeable WMF: Aldus header (key, bounds 10,20-47,41, 96 units per inch) and its
            // checksum, then the metafile header and the end-of-file record.
            int[] aldus = { 0xCDD7, 0x9AC6, 0, 10, 20, 47, 41, 96, 0, 0 };
            // The checksum is the XOR of the ten Aldus header words. The bounds give 47 - 10 = 37
            // wide and 41 - 20 = 21 high, which the loop below expects.
            byte[] wmf = LittleEndian(2, aldus.Concat(new[] { aldus.Aggregate((a, b) => a ^ b), 1, 9, 0x300, 12, 0, 0, 3, 0, 0, 3, 0, 0 }).ToArray());
            // EMF: header record with bounds 5,6-41,26, signature " EMF", then the EOF record.
            byte[] emf = LittleEndian(4, 1, 88, 5, 6, 41, 26, 0, 0, 952, 529, 0x464D4520, 0x10000, 108, 2, 1, 0, 0, 0, 1024, 768, 271, 203,
                14, 20, 0, 16, 20);

            foreach (byte[] content in new[] { bigEndianTiff, wmf, emf })
            {
                string path = TempFile(content);
                var reader = new ImageSizeReader();
                Assert.True(reader.GetSize(path));
                Assert.Equal(new Size(37, 21), reader.Size);
                File.Delete(path);
            }

            string text = TempFile(System.Text.Encoding.ASCII.GetBytes("not an image file"));
            var other = new ImageSizeReader();
            Assert.False(other.GetSize(text));
            File.Delete(text);
            // The same reader is reused. A random temp path names no file, and GetSize must return
            // false for it rather than throw.
            Assert.False(other.GetSize(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())));
        }
    }
}
