// Stand-in for Atalasoft.Imaging.AtalaImage of the Atalasoft imaging library: not the real library.
// An image held in a System.Drawing bitmap.
using System;
using System.Drawing;

namespace Atalasoft.Imaging
{
    public class AtalaImage : IDisposable
    {
        internal readonly Bitmap Bitmap;

        /// <summary>A blank white image of the given size in pixels at the given resolution (dpi).</summary>
        public AtalaImage(int width, int height, int resolution)
        {
            Bitmap = new Bitmap(width, height);
            Bitmap.SetResolution(resolution, resolution);
            using (Graphics g = Graphics.FromImage(Bitmap))
            {
                g.Clear(Color.White);
            }
            Resolution = resolution;
        }

        public int Width => Bitmap.Width;

        public int Height => Bitmap.Height;

        /// <summary>Resolution in dpi.</summary>
        public int Resolution { get; }

        public void RotateFlip(RotateFlipType type)
        {
            Bitmap.RotateFlip(type);
        }

        public void Dispose()
        {
            Bitmap.Dispose();
        }
    }
}
