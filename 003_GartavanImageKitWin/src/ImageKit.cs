using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace Gartavan.ImageKit.Win
{
    /// <summary>
    /// One image with the file it came from. File's LF_NORMAL loads set Image, and Effect
    /// replaces or changes it.
    /// </summary>
    public class ImageKit
    {
        public IkFile File { get; } = new IkFile();
        public IkEffect Effect { get; }

        public Image Image
        {
            get { return File.Image; }
            set { File.Image = value; }
        }

        public ImageKit()
        {
            Effect = new IkEffect(this);
        }
    }

    /// <summary>
    /// Changes the image of an <see cref="ImageKit"/>. New images keep the old one's resolution,
    /// and the old one is disposed.
    /// </summary>
    public class IkEffect
    {
        private readonly ImageKit kit;

        internal IkEffect(ImageKit kit)
        {
            this.kit = kit;
        }

        /// <summary>
        /// The rectangle, in pixels, that CutRectImage keeps.
        /// </summary>
        public Rectangle Rect { get; set; }

        /// <summary>
        /// Scales the image to width by height pixels. smooth picks bicubic over nearest-neighbour
        /// sampling. False when there is no image or a side is under 1.
        /// </summary>
        public bool Resize(int width, int height, bool smooth)
        {
            Image source = kit.Image;
            if (source == null || width < 1 || height < 1)
            {
                return false;
            }
            Bitmap resized = new Bitmap(width, height);
            resized.SetResolution(source.HorizontalResolution, source.VerticalResolution);
            using (Graphics g = Graphics.FromImage(resized))
            {
                g.InterpolationMode = smooth ? InterpolationMode.HighQualityBicubic : InterpolationMode.NearestNeighbor;
                g.DrawImage(source, new Rectangle(0, 0, width, height));
            }
            kit.Image = resized;
            source.Dispose();
            return true;
        }

        /// <summary>
        /// Turns the image clockwise by angle hundredths of a degree. Only right angles are done;
        /// they uncover no background and need neither smoothing nor clipping, so the other
        /// arguments change nothing.
        /// </summary>
        public void Rotation(int angle, bool antiAlias, bool grayScale, bool useBackColor, int red, int green, int blue, bool clip)
        {
            switch ((angle % 36000 + 36000) % 36000)
            {
                case 0:
                    break;
                case 9000:
                    kit.Image.RotateFlip(RotateFlipType.Rotate90FlipNone);
                    break;
                case 18000:
                    kit.Image.RotateFlip(RotateFlipType.Rotate180FlipNone);
                    break;
                case 27000:
                    kit.Image.RotateFlip(RotateFlipType.Rotate270FlipNone);
                    break;
                default:
                    throw new NotSupportedException("Only right angles are supported.");
            }
        }

        /// <summary>
        /// Replaces the image with the part inside Rect, at the same pixel scale. Where Rect
        /// reaches past the image, the new image is white.
        /// </summary>
        public void CutRectImage()
        {
            Image source = kit.Image;
            Rectangle rect = Rect;
            Bitmap cut = new Bitmap(rect.Width, rect.Height);
            cut.SetResolution(source.HorizontalResolution, source.VerticalResolution);
            using (Graphics g = Graphics.FromImage(cut))
            {
                g.Clear(Color.White);
                g.DrawImage(source, new Rectangle(-rect.X, -rect.Y, source.Width, source.Height));
            }
            kit.Image = cut;
            source.Dispose();
        }
    }
}
