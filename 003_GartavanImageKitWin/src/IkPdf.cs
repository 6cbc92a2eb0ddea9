using System.Drawing;
using System.Drawing.Imaging;
using System.IO;

using PdfSharp.Drawing;
using PdfSharp.Pdf;

namespace Gartavan.ImageKit
{
    /// <summary>
    /// Writes a PDF of image pages: Start, then AddPage, AddImage and EndPage for each page, then
    /// End. Sizes and positions are in millimetres.
    /// </summary>
    public class IkPdf
    {
        private PdfDocument document;
        private XGraphics graphics;

        public string SaveFileName { get; set; }

        /// <summary>
        /// The size in millimetres of the pages that AddPage adds.
        /// </summary>
        public float DocumentWidth { get; set; }
        public float DocumentHeight { get; set; }

        public void Start()
        {
            document = new PdfDocument();
        }

        public void AddPage()
        {
            PdfPage page = document.AddPage();
            page.Width = XUnit.FromMillimeter(DocumentWidth);
            page.Height = XUnit.FromMillimeter(DocumentHeight);
            graphics = XGraphics.FromPdfPage(page);
        }

        /// <summary>
        /// Draws image stretched to the rectangle, measured from the page's top left corner.
        /// </summary>
        public void AddImage(Image image, float x, float y, float width, float height)
        {
            MemoryStream png = new MemoryStream();
            image.Save(png, ImageFormat.Png);
            png.Position = 0;
            using (XImage picture = XImage.FromStream(png))
            {
                graphics.DrawImage(picture, XUnit.FromMillimeter(x).Point, XUnit.FromMillimeter(y).Point,
                    XUnit.FromMillimeter(width).Point, XUnit.FromMillimeter(height).Point);
            }
        }

        public void EndPage()
        {
            graphics.Dispose();
            graphics = null;
        }

        /// <summary>
        /// Writes the PDF to SaveFileName.
        /// </summary>
        public void End()
        {
            document.Save(SaveFileName);
            document.Dispose();
            document = null;
        }
    }
}
