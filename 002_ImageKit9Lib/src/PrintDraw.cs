namespace ImageKit9Lib
{


    /// <summary>
    /// Default interface of PrintDrawClass: the same members, DispIds and signatures, in the same
    /// order, since the vtable follows declaration order.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("0A0E7765-CC1D-457F-B5D0-B8B36D7627F2")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IPrintDraw
    {
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool ImageOut(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int Handle, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            bool Aspect, 
            bool DXFBlack, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool ImageOutToHwnd(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int HWND, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int Handle, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, 
            bool Aspect, 
            bool DXFBlack);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool SetPixel(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int x, 
            int y, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GetPixel(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int x, 
            int y, 
            ref short Red, 
            ref short Green, 
            ref short Blue, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(6)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")]
        int GetImageFromHdc(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            int Width, 
            int Height, 
            short BitCount);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(7)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PreviewInit(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int phDC, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int dhDC);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(8)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Paint(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int x, 
            int y, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint FColor, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint TColor, 
            ImageKit9Lib.PaintModeConstants PaintMode, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(9)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Line(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(10)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Rectangle(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(11)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Ellipse(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(12)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Polygon(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            ref int x, 
            ref int y, 
            int Points, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(13)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Polyline(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            ref int x, 
            ref int y, 
            int Points, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(14)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DrawText(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            bool EnableFontScale, 
            bool Clip, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(15)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool TextOut(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int x, 
            int y, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(16)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Arc(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            int x1, 
            int y1, 
            int x2, 
            int y2, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(17)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Pie(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            int x1, 
            int y1, 
            int x2, 
            int y2, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(18)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Chord(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            int x1, 
            int y1, 
            int x2, 
            int y2, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(19)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool RoundRect(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            int x, 
            int y, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(20)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FillRect(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(21)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GetTextExtent(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            ref int Width, 
            ref int Height, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(22)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool SavePrinterInfo();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(23)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrintStartDoc();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(24)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrintStartPage();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(25)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrintEndPage();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(26)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrintEndDoc();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(27)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrintAbortDoc();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(28)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GetPaperSize(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            ref int Left, 
            ref int Top, 
            ref int Right, 
            ref int Bottom, 
            ref int Width, 
            ref int Height, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(29)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrintDialog();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(30)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrintCreateDC(
            [global::System.Runtime.InteropServices.InAttribute()] ImageKit9Lib.PrintModeConstants Mode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(31)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrintDeleteDC();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(32)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GetDevModeHandle();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(33)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool ReleaseDevModeHandle();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(34)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int EnumPrinters(
            ref short DefaultPrinterNo);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(35)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GetPrinterPort();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(36)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GetDevModeInfo();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(37)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool SetDevModeInfo();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(38)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ClearProperty();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(39)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int EnumPorts(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string PortNames);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(40)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PolyBezier(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            ref int x, 
            ref int y, 
            int Points, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(41)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FrameRect(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(42)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DrawFocusRect(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(43)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int EnumPaperSizes(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string PaperNames, 
            ref short PaperNumbers, 
            ref int Width, 
            ref int Height);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(44)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int EnumPaperBins(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string BinNames, 
            ref short BinNumbers);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(45)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int EnumResolutions(
            ref int XResolutions, 
            ref int YResolutions);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(46)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetArrayNum(
            [global::System.Runtime.InteropServices.InAttribute()] ImageKit9Lib.PrinterCapabilityConstants CapNo);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(47)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GetDefaultPrinter();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(48)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool SetDefaultPrinter();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(49)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DrawString(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            short BrushType, 
            short Style, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int ImageHandle, 
            short TextRenderingHint, 
            ImageKit9Lib.StringFormatFlagsConstants FormatFlags, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(50)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool MeasureString(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            int AreaWidth, 
            int AreaHeight, 
            ref float Width, 
            ref float Height, 
            ref int charactersFitted, 
            ref int linesFilled, 
            ImageKit9Lib.StringFormatFlagsConstants FormatFlags, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(51)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool SaveDevModeHandle();
        
        [global::System.Runtime.InteropServices.DispIdAttribute(52)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GetPixelVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int x, 
            int y, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Red, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Green, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Blue, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(53)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PolygonVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object x, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object y, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(54)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PolylineVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object x, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object y, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(55)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PolyBezierVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object x, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object y, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(56)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GetTextExtentVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Width, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Height, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(57)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GetPaperSizeVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Left, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Top, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Right, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Bottom, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Width, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Height, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(58)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int EnumPrintersVariant(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object DefaultPrinterNo);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(59)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int EnumPaperSizesVariant(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object PaperNames, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object PaperNumbers, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Width, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Height);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(60)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int EnumPaperBinsVariant(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object BinNames, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object BinNumbers);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(61)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int EnumResolutionsVariant(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object XResolutions, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object YResolutions);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(62)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int EnumPortsVariant(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object PortNames);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(63)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool MeasureStringVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            int AreaWidth, 
            int AreaHeight, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Width, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Height, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object charactersFitted, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object linesFilled, 
            ImageKit9Lib.StringFormatFlagsConstants FormatFlags, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
    }

    /// <summary>
    /// Coclass interface: same Guid as IPrintDraw, and new PrintDraw() creates a PrintDrawClass.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("0A0E7765-CC1D-457F-B5D0-B8B36D7627F2")]
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(global::ImageKit9Lib.PrintDrawClass))]
    public interface PrintDraw : global::ImageKit9Lib.IPrintDraw
    {
    }
}