// Stand-in for the ImageKit9 ActiveX control (AxImageKit9Lib.AxImageKit): its Edit object (edit
// tool bar state and its close event; no drawing tools) and its Scan object. The TWAIN scanner is
// a device: this stand-in offers one source, and each scan hands over a blank white page.
namespace AxImageKit9Lib
{
    using System.Drawing;
    using System.Drawing.Imaging;
    using ImageKit9Lib;

    public class AxImageKitEdit
    {
        readonly AxImageKit owner;
        bool toolBarShown;
        internal AxImageKitEdit(AxImageKit owner) { this.owner = owner; }

        public bool EditEnable { get; set; }
        public int ToolBarTop { get; set; }
        public int ToolBarLeft { get; set; }
        public bool ToolBarCloseBox { get; set; }
        public string ToolBarCaption { get; set; } = "";
        public int AirBrushSize5 { get; set; }
        public uint ForeColor { get; set; }
        public uint BackColor { get; set; }
        public string FontName { get; set; } = "";
        public bool FontBold { get; set; }
        public bool FontItalic { get; set; }
        public int FontSize { get; set; }
        public bool FontStrikeOut { get; set; }
        public bool FontUnderline { get; set; }
        public string StampBmpFile { get; set; } = "";

        /// <summary>Shows the tool bar in a mode; OFFMODE or EDITBAR_NONE closes it, and closing a shown bar raises EditToolBar(OFFMODE).</summary>
        public bool ShowToolBar(EditToolBarModeConstants Mode)
        {
            bool close = Mode == EditToolBarModeConstants.OFFMODE || Mode == EditToolBarModeConstants.EDITBAR_NONE;
            bool wasShown = toolBarShown;
            toolBarShown = !close;
            if (close && wasShown) owner.RaiseEditToolBar(EditToolBarModeConstants.OFFMODE);
            return true;
        }

        /// <summary>Commits pending edits to the image; the stand-in has no drawing tools, so there are none.</summary>
        public bool Modify() => owner.ImageHandle != 0;
    }

    public class AxImageKitScan
    {
        const string Source = "Scanner";
        readonly AxImageKit owner;
        internal AxImageKitScan(AxImageKit owner) { this.owner = owner; }

        public ScanUIModeConstants UiMode { get; set; }
        public ScanTransferConstants TransferMode { get; set; }
        public ScanCompressionConstants Compression { get; set; }
        public ScanFileFormatConstants FileFormat { get; set; }
        /// <summary>The source Exec uses (empty: the default one).</summary>
        public string DsName { get; set; } = "";
        /// <summary>After List: each source name followed by a comma.</summary>
        public string DsNameList { get; private set; } = "";

        public bool Initialize(int HWND, short MajorNum, short MinorNum, string VersionInfo, string Manufacturer, string ProductFamily, string ProductName) => true;
        public bool Select() { DsName = Source; return true; }
        public bool List() { DsNameList = Source + ","; return true; }

        /// <summary>Scans one page: raises AfterScan with a handle to a blank white 1-bit A4 page at 200 dpi, released afterwards unless the control took it.</summary>
        public bool Exec(int Index)
        {
            if (!string.IsNullOrEmpty(DsName) && DsName != Source) { owner.ErrorStatus = 1; return false; }
            owner.ErrorStatus = 0;
            Bitmap page = new Bitmap(1654, 2339, PixelFormat.Format32bppArgb);
            using (Graphics g = Graphics.FromImage(page)) g.Clear(Color.White);
            int dib = AxImageKit.AddImage(new AxImageKit.Img { Bmp = page, Bits = 1, XDpi = 200, YDpi = 200 });
            owner.RaiseAfterScan(dib, 1);
            if (owner.ImageHandle != dib) AxImageKit.FreeImage(dib);
            return true;
        }
    }
}
