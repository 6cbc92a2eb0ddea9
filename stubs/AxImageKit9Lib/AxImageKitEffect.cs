// Stand-in for the ImageKit9 ActiveX control (AxImageKit9Lib.AxImageKit): its Effect object
// (rotation, speck removal, conversion to black and white) acting on the held image's pixels,
// and the pixel helpers the stand-in uses.
namespace AxImageKit9Lib
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Drawing.Imaging;
    using System.Runtime.InteropServices;
    using ImageKit9Lib;

    public class AxImageKitEffect
    {
        readonly AxImageKit owner;
        internal AxImageKitEffect(AxImageKit owner) { this.owner = owner; }

        /// <summary>SELECT_AREA: RemoveNoise works inside the selection rectangle when one is drawn.</summary>
        public AreaSelectModeConstants SelectMode { get; set; }

        /// <summary>
        /// Rotates the held image by Angle/100 degrees, counter-clockwise for positive angles.
        /// Multiples of 90 degrees turn the image exactly; other angles fill the uncovered corners
        /// with Red/Green/Blue when FillBack is set (white otherwise) and keep the image size when
        /// Clip is set (grow to hold the whole image otherwise). Smooth interpolates; Reserved is unused.
        /// </summary>
        public bool Rotation(int Angle, bool Smooth, bool Reserved, bool FillBack, short Red, short Green, short Blue, bool Clip)
        {
            AxImageKit.Img img = owner.Current;
            if (img == null) return false;
            Bitmap src = img.Bmp, dst;
            if (Angle % 9000 == 0)
            {
                dst = Pixels.Make(Pixels.Read(src), src.Width, src.Height);
                int quarter = (Angle / 9000 % 4 + 4) % 4;
                dst.RotateFlip(quarter == 1 ? RotateFlipType.Rotate270FlipNone : quarter == 2 ? RotateFlipType.Rotate180FlipNone : quarter == 3 ? RotateFlipType.Rotate90FlipNone : RotateFlipType.RotateNoneFlipNone);
                if (quarter % 2 == 1) { float d = img.XDpi; img.XDpi = img.YDpi; img.YDpi = d; }
            }
            else
            {
                double deg = Angle / 100.0, rad = deg * Math.PI / 180;
                int w = src.Width, h = src.Height;
                int nw = Clip ? w : (int)Math.Ceiling(Math.Abs(w * Math.Cos(rad)) + Math.Abs(h * Math.Sin(rad)));
                int nh = Clip ? h : (int)Math.Ceiling(Math.Abs(w * Math.Sin(rad)) + Math.Abs(h * Math.Cos(rad)));
                dst = new Bitmap(nw, nh, PixelFormat.Format32bppArgb);
                using (Graphics g = Graphics.FromImage(dst))
                {
                    g.Clear(FillBack ? Color.FromArgb(Red & 255, Green & 255, Blue & 255) : Color.White);
                    g.InterpolationMode = Smooth ? InterpolationMode.Bilinear : InterpolationMode.NearestNeighbor;
                    g.TranslateTransform(nw / 2f, nh / 2f);
                    g.RotateTransform((float)-deg);
                    g.DrawImage(src, -w / 2f, -h / 2f, w, h);
                }
                if (img.Bits == 1) dst = Pixels.Make(Pixels.Binary(Pixels.Read(dst), nw, 128, false), nw, nh);
            }
            owner.RectLeft = owner.RectTop = owner.RectRight = owner.RectBottom = 0;
            owner.ReplaceCurrent(dst, img.Bits);
            return true;
        }

        /// <summary>
        /// Removes specks: dark connected areas (8-connected) of at most Level pixels become white,
        /// inside the selection rectangle (SelectMode SELECT_AREA and a rectangle drawn) or the
        /// whole image. PosList, SizeList and ListNum are not filled in. Returns the specks removed.
        /// </summary>
        public int RemoveNoise(int PosList, int SizeList, int ListNum, RemoveNoiseModeConstants Mode, short Level)
        {
            AxImageKit.Img img = owner.Current;
            if (img == null) return 0;
            int w = img.Bmp.Width, h = img.Bmp.Height;
            Rectangle area = new Rectangle(0, 0, w, h);
            if (SelectMode == AreaSelectModeConstants.SELECT_AREA && owner.RectRight != owner.RectLeft && owner.RectBottom != owner.RectTop)
                area.Intersect(Rectangle.FromLTRB(Math.Min(owner.RectLeft, owner.RectRight), Math.Min(owner.RectTop, owner.RectBottom),
                                                  Math.Max(owner.RectLeft, owner.RectRight) + 1, Math.Max(owner.RectTop, owner.RectBottom) + 1));
            int[] px = Pixels.Read(img.Bmp);
            bool[] seen = new bool[w * h];
            Stack<int> stack = new Stack<int>();
            List<int> speck = new List<int>();
            int removed = 0;
            for (int y = area.Top; y < area.Bottom; y++)
                for (int x = area.Left; x < area.Right; x++)
                {
                    int i = y * w + x;
                    if (seen[i] || !Pixels.IsInk(px[i])) continue;
                    speck.Clear();
                    seen[i] = true;
                    stack.Push(i);
                    while (stack.Count > 0)
                    {
                        int j = stack.Pop(), jx = j % w, jy = j / w;
                        speck.Add(j);
                        for (int ny = Math.Max(area.Top, jy - 1); ny <= Math.Min(area.Bottom - 1, jy + 1); ny++)
                            for (int nx = Math.Max(area.Left, jx - 1); nx <= Math.Min(area.Right - 1, jx + 1); nx++)
                            {
                                int k = ny * w + nx;
                                if (!seen[k] && Pixels.IsInk(px[k])) { seen[k] = true; stack.Push(k); }
                            }
                    }
                    if (speck.Count > Level) continue;
                    foreach (int j in speck) px[j] = Pixels.White;
                    removed++;
                }
            owner.ReplaceCurrent(Pixels.Make(px, w, h), img.Bits);
            return removed;
        }

        /// <summary>
        /// BitCount 1 turns the held image black and white: pixels darker than Threshold (128 when
        /// 0 or less) become black, or with Dither an ordered dither spreads the grey levels.
        /// Other counts are not supported (False). Reserved is unused.
        /// </summary>
        public bool ConvertColor(short BitCount, bool Reserved, bool Dither, short Threshold)
        {
            AxImageKit.Img img = owner.Current;
            if (img == null || BitCount != 1) return false;
            int w = img.Bmp.Width, h = img.Bmp.Height;
            owner.ReplaceCurrent(Pixels.Make(Pixels.Binary(Pixels.Read(img.Bmp), w, Threshold > 0 ? Threshold : 128, Dither), w, h), 1);
            return true;
        }
    }

    /// <summary>Pixel access on the 32bpp ARGB bitmaps the stand-in holds.</summary>
    internal static class Pixels
    {
        internal const int White = unchecked((int)0xFFFFFFFF), Black = unchecked((int)0xFF000000);
        static readonly int[] bayer = { 0, 8, 2, 10, 12, 4, 14, 6, 3, 11, 1, 9, 15, 7, 13, 5 };

        internal static int Luma(int p) => ((p >> 16 & 255) * 299 + (p >> 8 & 255) * 587 + (p & 255) * 114) / 1000;
        internal static bool IsInk(int p) => Luma(p) < 128;

        internal static int[] Read(Bitmap bmp)
        {
            int[] px = new int[bmp.Width * bmp.Height];
            BitmapData d = bmp.LockBits(new Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
            for (int y = 0; y < bmp.Height; y++) Marshal.Copy(d.Scan0 + y * d.Stride, px, y * bmp.Width, bmp.Width);
            bmp.UnlockBits(d);
            return px;
        }

        internal static Bitmap Make(int[] px, int w, int h)
        {
            Bitmap bmp = new Bitmap(w, h, PixelFormat.Format32bppArgb);
            BitmapData d = bmp.LockBits(new Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
            for (int y = 0; y < h; y++) Marshal.Copy(px, y * w, d.Scan0 + y * d.Stride, w);
            bmp.UnlockBits(d);
            return bmp;
        }

        internal static int[] Binary(int[] px, int w, int threshold, bool dither)
        {
            for (int i = 0; i < px.Length; i++)
            {
                int t = dither ? bayer[(i / w & 3) * 4 + (i % w & 3)] * 16 + 8 : threshold;
                px[i] = Luma(px[i]) < t ? Black : White;
            }
            return px;
        }
    }
}
