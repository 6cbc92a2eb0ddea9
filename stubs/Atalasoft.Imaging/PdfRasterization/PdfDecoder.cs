// Stand-in for Atalasoft.Imaging.PdfRasterization.PdfDecoder of the Atalasoft imaging library: not the real library.
// It renders nothing: page count and page sizes are read with PdfPig, and a page is a blank white
// image of its size at Resolution.
using System;
using System.Drawing;
using System.IO;
using Atalasoft.Imaging.Codec;
using UglyToad.PdfPig;
using UglyToad.PdfPig.Content;

namespace Atalasoft.Imaging.PdfRasterization
{
    public class PdfDecoder : ImageDecoder
    {
        /// <summary>Resolution in dpi of the images Read gives.</summary>
        public int Resolution { get; set; } = 96;

        public override int GetFrameCount(Stream stream)
        {
            using (PdfDocument document = PdfDocument.Open(stream))
            {
                return document.NumberOfPages;
            }
        }

        public override AtalaImage Read(Stream stream, int frameIndex)
        {
            SizeF size = PageSize(stream, frameIndex);
            return new AtalaImage(ToPixels(size.Width), ToPixels(size.Height), Resolution);
        }

        /// <summary>Size in points (1/72 inch) of page frameIndex (0 = first).</summary>
        internal static SizeF PageSize(Stream stream, int frameIndex)
        {
            using (PdfDocument document = PdfDocument.Open(stream))
            {
                Page page = document.GetPage(frameIndex + 1);
                return new SizeF((float)page.Width, (float)page.Height);
            }
        }

        private int ToPixels(float points)
        {
            return Math.Max(1, (int)Math.Round(points * Resolution / 72.0));
        }
    }
}
