// Stand-in for the ImageKit9 ActiveX control (AxImageKit9Lib.AxImageKit): a small image viewer on
// System.Drawing that holds images by handle, shows one by display mode, zoom and centre, and
// reports mouse actions and the selection rectangle in image pixels.
namespace AxImageKit9Lib
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Windows.Forms;
    using ImageKit9Lib;

    /// <summary>
    /// Derives from Control rather than AxHost, as an ActiveX wrapper normally does, so no COM
    /// object is created and every property, method and event is served by the code below.
    /// </summary>
    public class AxImageKit : Control, ISupportInitialize
    {
        /// <summary>An image behind a handle: 32bpp ARGB pixels plus the bit depth and dpi it stands for.</summary>
        internal sealed class Img { public Bitmap Bmp; public short Bits; public float XDpi, YDpi; }

        // Handles are process-wide, like the memory handles of the control: one control can take
        // another's handle (AfterScan, CopyImage).
        static readonly Dictionary<int, Img> images = new Dictionary<int, Img>();
        static int lastHandle;

        int handle;
        double scaleX = 1, scaleY = 1, centerX, centerY;
        Point? dragFrom, rectFrom;

        public AxImageKit()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
            BackColor = SystemColors.AppWorkspace;
            File = new AxImageKitFile(this);
            Effect = new AxImageKitEffect(this);
            Edit = new AxImageKitEdit(this);
            Scan = new AxImageKitScan(this);
        }

        /// <summary>Designer state of the ActiveX control; kept as given (null allowed).</summary>
        public AxHost.State OcxState { get; set; }
        /// <summary>
        /// Both calls do nothing, and OcxState is never applied to any property. An AxHost wrapper
        /// uses OcxState to restore the control's designer-set properties when the ActiveX control
        /// is created.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>
        /// These events are raised only by this class and its Edit and Scan objects, from display
        /// calls, mouse handling, tool bar closing and scans. An AxHost wrapper relays them from
        /// the COM control.
        /// </summary>
        public event _IImageKitEvents_EndDispImageEventHandler EndDispImage;
        public event _IImageKitEvents_MouseDownImageEventHandler MouseDownImage;
        public event _IImageKitEvents_MouseUpImageEventHandler MouseUpImage;
        public event _IImageKitEvents_MouseUpEventHandler MouseUpEvent;
        public event _IImageKitEvents_EditToolBarEventHandler EditToolBar;
        public event _IImageKitEvents_AfterScanEventHandler AfterScan;

        public AxImageKitFile File { get; }
        public AxImageKitEffect Effect { get; }
        public AxImageKitEdit Edit { get; }
        public AxImageKitScan Scan { get; }

        /// <summary>0 after a successful file or scan call, 1 after a failed one.</summary>
        public int ErrorStatus { get; internal set; }
        public DispModeConstants DisplayMode { get; set; }
        public StretchModeConstants StretchMode { get; set; }
        public bool ScrollBar { get; set; }
        /// <summary>Dragging with the mouse pans the image.</summary>
        public bool MouseDragImage { get; set; }
        /// <summary>Dragging with the mouse draws the selection rectangle (Rect*).</summary>
        public bool RectDraw { get; set; }
        public int RectLeft { get; set; }
        public int RectTop { get; set; }
        public int RectRight { get; set; }
        public int RectBottom { get; set; }

        public double DispScaleX { get => scaleX; set => scaleX = value > 0 ? value : 1; }
        public double DispScaleY { get => scaleY; set => scaleY = value > 0 ? value : 1; }
        /// <summary>The image pixel shown at the middle of the control.</summary>
        public int DispCenterX { get => (int)Math.Round(centerX); set => centerX = value; }
        public int DispCenterY { get => (int)Math.Round(centerY); set => centerY = value; }

        /// <summary>The image the control holds; setting another handle releases the one held before (0 shows nothing).</summary>
        public int ImageHandle
        {
            get => handle;
            set
            {
                if (value != handle && handle != 0) FreeImage(handle);
                handle = value;
                Invalidate();
            }
        }

        internal Img Current => GetImage(handle);
        public int ImageWidth => Current?.Bmp.Width ?? 0;
        public int ImageHeight => Current?.Bmp.Height ?? 0;
        public short BitCount => Current?.Bits ?? 0;
        public ImageKindConstants ImageKind => Current == null || Current.Bits == 1 ? ImageKindConstants.BINARY_IMAGE : ImageKindConstants.COLOR_IMAGE;

        internal static int AddImage(Img img) { images[++lastHandle] = img; return lastHandle; }
        internal static Img GetImage(int h) => images.TryGetValue(h, out Img img) ? img : null;
        internal static void FreeImage(int h)
        {
            if (images.TryGetValue(h, out Img img)) { img.Bmp.Dispose(); images.Remove(h); }
        }

        /// <summary>Replaces the pixels behind the held handle (effects).</summary>
        internal void ReplaceCurrent(Bitmap bmp, short bits)
        {
            Img img = Current;
            img.Bmp.Dispose();
            img.Bmp = bmp;
            img.Bits = bits;
            Invalidate();
        }

        internal void RaiseEditToolBar(EditToolBarModeConstants mode) => EditToolBar?.Invoke(this, new _IImageKitEvents_EditToolBarEvent(mode));
        internal void RaiseAfterScan(int dib, int count) => AfterScan?.Invoke(this, new _IImageKitEvents_AfterScanEvent(dib, count));

        /// <summary>A new handle to a copy of the given image; 0 when the handle holds nothing.</summary>
        public int CopyImage(int ImageHandle)
        {
            Img img = GetImage(ImageHandle);
            if (img == null) return 0;
            return AddImage(new Img { Bmp = Pixels.Make(Pixels.Read(img.Bmp), img.Bmp.Width, img.Bmp.Height), Bits = img.Bits, XDpi = img.XDpi, YDpi = img.YDpi });
        }

        /// <summary>Shows the image in the given mode: fit modes set DispScale, the zoom mode uses it.</summary>
        public bool Display(DispModeConstants DispMode)
        {
            DisplayMode = DispMode;
            Fit();
            return DisplayImage();
        }

        /// <summary>Shows the image at the current scale and centre and raises EndDispImage.</summary>
        public bool DisplayImage()
        {
            if (Current == null) return false;
            Clamp();
            Invalidate();
            PointF o = Origin();
            int l = Math.Max(0, (int)Math.Floor(o.X)), t = Math.Max(0, (int)Math.Floor(o.Y));
            int r = Math.Min(ImageWidth, (int)Math.Ceiling(o.X + Width / scaleX)) - 1;
            int b = Math.Min(ImageHeight, (int)Math.Ceiling(o.Y + Height / scaleY)) - 1;
            EndDispImage?.Invoke(this, new _IImageKitEvents_EndDispImageEvent(l, t, r, b));
            return true;
        }

        void Fit()
        {
            if (Current == null || Width <= 0 || Height <= 0) return;
            double fw = (double)Width / ImageWidth, fh = (double)Height / ImageHeight;
            switch (DisplayMode)
            {
                case DispModeConstants.DISP_FIT: scaleX = scaleY = Math.Min(fw, fh); break;
                case DispModeConstants.DISP_1TO1_FITHEIGHT: scaleX = scaleY = fh; break;
                case DispModeConstants.DISP_1TO1_FITWIDTH: scaleX = scaleY = fw; break;
            }
        }

        // Keeps the view on the image: a dimension smaller than the control is centred.
        void Clamp()
        {
            double vw = Width / scaleX, vh = Height / scaleY;
            centerX = vw >= ImageWidth ? ImageWidth / 2.0 : Math.Max(vw / 2, Math.Min(ImageWidth - vw / 2, centerX));
            centerY = vh >= ImageHeight ? ImageHeight / 2.0 : Math.Max(vh / 2, Math.Min(ImageHeight - vh / 2, centerY));
        }

        // Image coordinates at the control's top left corner.
        PointF Origin() => new PointF((float)(centerX - Width / scaleX / 2), (float)(centerY - Height / scaleY / 2));

        Point ToImage(Point p)
        {
            PointF o = Origin();
            return new Point(Math.Max(0, Math.Min(ImageWidth - 1, (int)Math.Floor(o.X + p.X / scaleX))),
                             Math.Max(0, Math.Min(ImageHeight - 1, (int)Math.Floor(o.Y + p.Y / scaleY))));
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            if (Current != null) { Fit(); Clamp(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Img img = Current;
            if (img == null) return;
            PointF o = Origin();
            RectangleF src = RectangleF.Intersect(new RectangleF(0, 0, img.Bmp.Width, img.Bmp.Height),
                                                  new RectangleF(o.X, o.Y, (float)(Width / scaleX), (float)(Height / scaleY)));
            if (src.Width <= 0 || src.Height <= 0) return;
            RectangleF dst = new RectangleF((float)((src.X - o.X) * scaleX), (float)((src.Y - o.Y) * scaleY), (float)(src.Width * scaleX), (float)(src.Height * scaleY));
            e.Graphics.InterpolationMode = InterpolationMode.Bilinear;
            e.Graphics.DrawImage(img.Bmp, dst, src, GraphicsUnit.Pixel);
            if (RectRight != RectLeft || RectBottom != RectTop)
            {
                using (Pen pen = new Pen(Color.Red) { DashStyle = DashStyle.Dash })
                    e.Graphics.DrawRectangle(pen, (float)((Math.Min(RectLeft, RectRight) - o.X) * scaleX), (float)((Math.Min(RectTop, RectBottom) - o.Y) * scaleY),
                                             (float)(Math.Abs(RectRight - RectLeft) * scaleX), (float)(Math.Abs(RectBottom - RectTop) * scaleY));
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (Current == null) return;
            Point p = ToImage(e.Location);
            if (RectDraw)
            {
                rectFrom = p;
                RectLeft = RectRight = p.X;
                RectTop = RectBottom = p.Y;
                Invalidate();
            }
            else if (MouseDragImage) dragFrom = e.Location;
            MouseDownImage?.Invoke(this, new _IImageKitEvents_MouseDownImageEvent(p.X, p.Y));
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (Current == null) return;
            if (rectFrom.HasValue)
            {
                Point p = ToImage(e.Location), f = rectFrom.Value;
                RectLeft = Math.Min(f.X, p.X); RectRight = Math.Max(f.X, p.X);
                RectTop = Math.Min(f.Y, p.Y); RectBottom = Math.Max(f.Y, p.Y);
                Invalidate();
            }
            else if (dragFrom.HasValue)
            {
                centerX -= (e.X - dragFrom.Value.X) / scaleX;
                centerY -= (e.Y - dragFrom.Value.Y) / scaleY;
                dragFrom = e.Location;
                Clamp();
                Invalidate();
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            bool dragged = dragFrom.HasValue;
            dragFrom = rectFrom = null;
            if (Current != null)
            {
                if (dragged) DisplayImage();
                Point p = ToImage(e.Location);
                MouseUpImage?.Invoke(this, new _IImageKitEvents_MouseUpImageEvent(p.X, p.Y));
            }
            short button = (short)(e.Button == MouseButtons.Left ? 1 : e.Button == MouseButtons.Right ? 2 : e.Button == MouseButtons.Middle ? 4 : 0);
            Keys k = ModifierKeys;
            short shift = (short)(((k & Keys.Shift) != 0 ? 1 : 0) | ((k & Keys.Control) != 0 ? 2 : 0) | ((k & Keys.Alt) != 0 ? 4 : 0));
            MouseUpEvent?.Invoke(this, new _IImageKitEvents_MouseUpEvent(button, shift, e.X, e.Y));
        }
    }
}
