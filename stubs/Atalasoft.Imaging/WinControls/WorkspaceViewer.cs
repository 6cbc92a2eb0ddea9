// Stand-in for Atalasoft.Imaging.WinControls.WorkspaceViewer of the Atalasoft imaging library: not the real library.
// Shows one AtalaImage with zoom and scroll bars; PDF pages come from the stand-in PdfDecoder (blank pages).
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Windows.Forms;
using Atalasoft.Imaging.PdfRasterization;

namespace Atalasoft.Imaging.WinControls
{
    public enum AntialiasDisplayMode
    {
        None,
        FineRender
    }

    public enum MouseToolType
    {
        None = 0,
        Pan = 1,
        /// <summary>Rectangle selection (the program's select option).</summary>
        Selection = 7
    }

    public enum AutoZoomMode
    {
        None,
        BestFit,
        FitToWidth,
        FitToHeight
    }

    public class Magnifier
    {
        public Color BackColor { get; set; }

        public Color BorderColor { get; set; }

        public Size Size { get; set; }
    }

    public class WorkspaceViewer : ScrollableControl
    {
        private AtalaImage image;
        private double zoom = 1.0;
        private AutoZoomMode autoZoom = AutoZoomMode.None;

        public WorkspaceViewer()
        {
            AutoScroll = true;
            DoubleBuffered = true;
            ResizeRedraw = true;
        }

        public AntialiasDisplayMode AntialiasDisplay { get; set; }

        /// <summary>
        /// DisplayProfile, OutputProfile and Selection are untyped objects that this stub stores
        /// and never reads. In Atalasoft's viewer they are typed objects used for colour management
        /// and the rubberband selection.
        /// </summary>
        public object DisplayProfile { get; set; }

        public object OutputProfile { get; set; }

        public object Selection { get; set; }

        public Magnifier Magnifier { get; } = new Magnifier();

        /// <summary>
        /// MouseTool and Magnifier are only stored, because this stub handles no mouse input, so
        /// Pan and Selection do nothing. In Atalasoft's viewer the chosen mouse tool pans the image
        /// or draws the selection.
        /// </summary>
        public MouseToolType MouseTool { get; set; }

        /// <summary>The shown image; Nothing clears the view. The caller keeps ownership.</summary>
        public AtalaImage Image
        {
            get { return image; }
            set
            {
                image = value;
                UpdateView();
            }
        }

        /// <summary>Display scale (1.0 = 100%). Setting it turns AutoZoom off.</summary>
        public double Zoom
        {
            get { return zoom; }
            set
            {
                autoZoom = AutoZoomMode.None;
                zoom = value;
                UpdateView();
            }
        }

        /// <summary>Fits the image to the view; Zoom follows the control's size while set.</summary>
        public AutoZoomMode AutoZoom
        {
            get { return autoZoom; }
            set
            {
                autoZoom = value;
                UpdateView();
            }
        }

        /// <summary>Shows page frameIndex (0 = first) of a PDF file.</summary>
        public void Open(string fileName, int frameIndex)
        {
            using (FileStream stream = new FileStream(fileName, FileMode.Open, FileAccess.Read))
            {
                Image = new PdfDecoder().Read(stream, frameIndex);
            }
        }

        private void UpdateView()
        {
            if (image != null && autoZoom != AutoZoomMode.None && ClientSize.Width > 0 && ClientSize.Height > 0)
            {
                double width = (double)ClientSize.Width / image.Width;
                double height = (double)ClientSize.Height / image.Height;
                zoom = autoZoom == AutoZoomMode.FitToWidth ? width
                     : autoZoom == AutoZoomMode.FitToHeight ? height
                     : Math.Min(width, height);
            }
            AutoScrollMinSize = image == null ? Size.Empty
                : new Size((int)(image.Width * zoom), (int)(image.Height * zoom));
            Invalidate();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            if (autoZoom != AutoZoomMode.None)
            {
                UpdateView();
            }
        }

        protected override void OnScroll(ScrollEventArgs se)
        {
            base.OnScroll(se);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (image == null)
            {
                return;
            }
            e.Graphics.InterpolationMode = AntialiasDisplay == AntialiasDisplayMode.FineRender
                ? InterpolationMode.HighQualityBicubic : InterpolationMode.NearestNeighbor;
            e.Graphics.DrawImage(image.Bitmap, new Rectangle(AutoScrollPosition.X, AutoScrollPosition.Y,
                (int)(image.Width * zoom), (int)(image.Height * zoom)));
        }
    }
}
