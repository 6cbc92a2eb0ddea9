// Stand-in for ShellFile and ShellThumbnail of Microsoft.WindowsAPICodePack.Shell: not the real library.
// The thumbnail is made from the file itself: the first page of an image System.Drawing can read
// (TIFF, BMP, PNG, JPEG), scaled to fit 256 x 256 keeping its aspect; any other file (e.g. PDF)
// gives a blank white 256 x 256 bitmap.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;

namespace Microsoft.WindowsAPICodePack.Shell
{
    public class ShellFile : IDisposable
    {
        private ShellFile(string path)
        {
            Thumbnail = new ShellThumbnail(path);
        }

        public ShellThumbnail Thumbnail { get; }

        public static ShellFile FromFilePath(string path)
        {
            return new ShellFile(path);
        }

        /// <summary>Holds no shell handle, so there is nothing to release.</summary>
        public void Dispose()
        {
        }
    }

    public class ShellThumbnail
    {
        private const int ExtraLargeSize = 256;
        private readonly string path;

        internal ShellThumbnail(string path)
        {
            this.path = path;
        }

        /// <summary>A new bitmap that fits in 256 x 256.</summary>
        public Bitmap ExtraLargeBitmap
        {
            get
            {
                // Opened through a FileStream: libgdiplus cannot take a path with backslashes.
                using (FileStream stream = new FileStream(path, FileMode.Open, FileAccess.Read))
                {
                    Image source;
                    try
                    {
                        source = Image.FromStream(stream);
                    }
                    catch (ArgumentException)
                    {
                        return Blank(ExtraLargeSize, ExtraLargeSize);
                    }
                    using (source)
                    {
                        double scale = Math.Min((double)ExtraLargeSize / source.Width, (double)ExtraLargeSize / source.Height);
                        Bitmap bitmap = Blank(Math.Max(1, (int)(source.Width * scale)), Math.Max(1, (int)(source.Height * scale)));
                        using (Graphics g = Graphics.FromImage(bitmap))
                        {
                            g.InterpolationMode = InterpolationMode.HighQualityBicubic;
                            g.DrawImage(source, 0, 0, bitmap.Width, bitmap.Height);
                        }
                        return bitmap;
                    }
                }
            }
        }

        private static Bitmap Blank(int width, int height)
        {
            Bitmap bitmap = new Bitmap(width, height);
            using (Graphics g = Graphics.FromImage(bitmap))
            {
                g.Clear(Color.White);
            }
            return bitmap;
        }
    }
}
