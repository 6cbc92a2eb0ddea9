// Stand-in for the ImageKit9 ActiveX control (AxImageKit9Lib): the argument classes and handler
// delegates of the AxImageKit events that the programs handle.
namespace AxImageKit9Lib
{
    using ImageKit9Lib;

    public delegate void _IImageKitEvents_EndDispImageEventHandler(object sender, _IImageKitEvents_EndDispImageEvent e);
    public delegate void _IImageKitEvents_MouseDownImageEventHandler(object sender, _IImageKitEvents_MouseDownImageEvent e);
    public delegate void _IImageKitEvents_MouseUpImageEventHandler(object sender, _IImageKitEvents_MouseUpImageEvent e);
    public delegate void _IImageKitEvents_MouseUpEventHandler(object sender, _IImageKitEvents_MouseUpEvent e);
    public delegate void _IImageKitEvents_EditToolBarEventHandler(object sender, _IImageKitEvents_EditToolBarEvent e);
    public delegate void _IImageKitEvents_AfterScanEventHandler(object sender, _IImageKitEvents_AfterScanEvent e);

    /// <summary>The part of the image shown after a display, in image pixels (right and bottom inclusive).</summary>
    public class _IImageKitEvents_EndDispImageEvent
    {
        public int left, top, right, bottom;
        public _IImageKitEvents_EndDispImageEvent(int left, int top, int right, int bottom)
        {
            this.left = left; this.top = top; this.right = right; this.bottom = bottom;
        }
    }

    /// <summary>Mouse press position in image pixels.</summary>
    public class _IImageKitEvents_MouseDownImageEvent
    {
        public int x, y;
        public _IImageKitEvents_MouseDownImageEvent(int x, int y) { this.x = x; this.y = y; }
    }

    /// <summary>Mouse release position in image pixels.</summary>
    public class _IImageKitEvents_MouseUpImageEvent
    {
        public int x, y;
        public _IImageKitEvents_MouseUpImageEvent(int x, int y) { this.x = x; this.y = y; }
    }

    /// <summary>Mouse release on the control: button (1 left, 2 right, 4 middle), shift (1 Shift, 2 Ctrl, 4 Alt), client position.</summary>
    public class _IImageKitEvents_MouseUpEvent
    {
        public short button, shift;
        public int x, y;
        public _IImageKitEvents_MouseUpEvent(short button, short shift, int x, int y)
        {
            this.button = button; this.shift = shift; this.x = x; this.y = y;
        }
    }

    /// <summary>The edit tool bar's new mode (OFFMODE when it closes).</summary>
    public class _IImageKitEvents_EditToolBarEvent
    {
        public EditToolBarModeConstants mode;
        public _IImageKitEvents_EditToolBarEvent(EditToolBarModeConstants mode) { this.mode = mode; }
    }

    /// <summary>A scanned page: its image handle and its number within the scan (from 1).</summary>
    public class _IImageKitEvents_AfterScanEvent
    {
        public int dibHandle, imageCount;
        public _IImageKitEvents_AfterScanEvent(int dibHandle, int imageCount)
        {
            this.dibHandle = dibHandle; this.imageCount = imageCount;
        }
    }
}
