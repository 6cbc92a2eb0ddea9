/*
 * Exposes a COM drawing and printing object to managed callers. The class is a COM import, so
 * creating it with new asks the runtime to create the COM object registered under its GUID, and
 * each extern method is forwarded to that object with no managed body. Drawing calls take a device
 * value, coordinates and a device-mode argument, while the print-job, dialog and device-mode calls
 * take no arguments at all, so whatever printer, document or page they act on is not named in the
 * call. Most query methods come in two forms: one with typed ref outputs and one suffixed Variant
 * whose outputs are VARIANTs seen as object.
 */
namespace ImageKit9Lib
{


    /// <summary>
    /// ComImport means the runtime, not managed code, supplies the object behind this class, and
    /// ClassInterfaceType.None adds no automatic class interface, so COM reaches it only through
    /// its implemented interfaces. None of the methods opts out of HRESULT translation, so a
    /// failing HRESULT surfaces as an exception rather than as a false result.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("6772146F-6086-4418-9B3D-2FC149AC8B46")]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class PrintDrawClass : global::ImageKit9Lib.PrintDraw, global::ImageKit9Lib.IPrintDraw
    {
        
        /// <summary>
        /// DispId 2 is the number late-bound IDispatch callers use for this member; the ids run
        /// from 2 to 63 in declaration order with no gaps, and changing one breaks callers that
        /// cached it. hDC and Handle are handle-sized LONG_PTR values in the COM signature, carried
        /// here in an int; the box and both flags go by value, each bool as a VARIANT_BOOL.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool ImageOut(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int Handle, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            bool Aspect, 
            bool DXFBlack, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Takes a window handle instead of a device context and has no box, so the caller does not
        /// set the drawing area. Color is an OLE_COLOR: for a plain RGB value the low byte is red,
        /// then green, then blue, so pure red is 0x000000FF and pure blue 0x00FF0000.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool ImageOutToHwnd(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int HWND, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int Handle, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, 
            bool Aspect, 
            bool DXFBlack);
        
        /// <summary>
        /// DeviceValue is typed LONG_PTR, so it carries a handle-sized value rather than a small
        /// index; the same DeviceValue and DeviceMode pair opens and closes every drawing call
        /// below. Color uses the same OLE_COLOR layout as ImageOutToHwnd.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool SetPixel(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int x, 
            int y, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Red, Green and Blue are ref shorts, so C# requires each to be assigned before the call
        /// even though the callee may overwrite it; a short easily holds any 0 to 255 channel
        /// value.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GetPixel(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int x, 
            int y, 
            ref short Red, 
            ref short Green, 
            ref short Blue, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// The only method whose return value is typed LONG_PTR, a handle-sized value, rather than
        /// a bool or a plain int; BitCount is a 16-bit short, and Width and Height go by value.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(6)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")]
        public virtual extern int GetImageFromHdc(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            int Width, 
            int Height, 
            short BitCount);
        
        /// <summary>
        /// Takes two handle-sized device values, phDC and dhDC, both as ints; only phDC carries the
        /// In attribute, which for a by-value int changes nothing in marshalling.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(7)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PreviewInit(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int phDC, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int dhDC);
        
        /// <summary>
        /// FColor and TColor are two OLE_COLOR values in the 0x00BBGGRR layout; PaintMode crosses
        /// as its enum integer, by value like everything else here.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(8)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Paint(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int x, 
            int y, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint FColor, 
            [global::System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint TColor, 
            ImageKit9Lib.PaintModeConstants PaintMode, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Line, Rectangle, Ellipse, FillRect and FrameRect share one shape: device value, four int
        /// edges in Left, Top, Right, Bottom order, then DeviceMode, all by value, so the bool
        /// result is their only output.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(9)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Line(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// All four edges are plain ints, so swapping two of them still compiles and silently
        /// passes wrong coordinates.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(10)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Rectangle(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Nothing in the signature requires Left to be below Right or Top below Bottom; the values
        /// go through unchecked.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(11)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Ellipse(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// x and y are single ints passed by reference, so the address of one int per axis crosses
        /// to COM, with Points as a separate count; because they are ref, the callee may also write
        /// back into them.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(12)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Polygon(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            ref int x, 
            ref int y, 
            int Points, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Identical in shape to Polygon, including the separate Points count and the ref x and y.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(13)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Polyline(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            ref int x, 
            ref int y, 
            int Points, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Has no string argument, so the text it draws is not passed in this call; EnableFontScale
        /// and Clip are two VARIANT_BOOL flags after the box.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(14)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool DrawText(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            bool EnableFontScale, 
            bool Clip, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Like DrawText it takes no string, only a starting point (x, y), so the text must come
        /// from state outside the call.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(15)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool TextOut(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int x, 
            int y, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Arc, Pie and Chord each take a bounding box followed by two points (x1, y1) and (x2,
        /// y2), ten arguments in all counting the device value and DeviceMode.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(16)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Arc(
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
        
        /// <summary>
        /// Same ten-argument order as Arc; x1, y1, x2 and y2 are all ints, so a swapped pair
        /// compiles unnoticed.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(17)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Pie(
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
        
        /// <summary>
        /// Same ten-argument order as Arc and Pie.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(18)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Chord(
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
        
        /// <summary>
        /// After the box come two further ints, x and y, making eight arguments with the device
        /// value and DeviceMode.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(19)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool RoundRect(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            int x, 
            int y, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Same five-value shape as Line and Rectangle.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(20)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool FillRect(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Width and Height are ref outputs; UnitMode is DeviceUnitModeConstants, which declares no
        /// members, so callers pass a cast integer such as (DeviceUnitModeConstants)0.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(21)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GetTextExtent(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            ref int Width, 
            ref int Height, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        /// <summary>
        /// Takes no arguments, so what it saves is not given in the call; the bool result is the
        /// only output.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(22)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool SavePrinterInfo();
        
        /// <summary>
        /// PrintStartDoc, PrintStartPage, PrintEndPage, PrintEndDoc and PrintAbortDoc take no
        /// arguments and return only a bool, so no document or page handle passes between them in
        /// managed code.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(23)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrintStartDoc();
        
        /// <summary>
        /// No page number or handle is passed; the page it refers to is not named in the call.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(24)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrintStartPage();
        
        /// <summary>
        /// Parameterless like PrintStartPage; the bool result is all the caller gets back.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(25)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrintEndPage();
        
        /// <summary>
        /// Parameterless; a failing HRESULT still reaches the caller as an exception instead of a
        /// false result.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(26)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrintEndDoc();
        
        /// <summary>
        /// Parameterless like the other print-job calls, with a bool result.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(27)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrintAbortDoc();
        
        /// <summary>
        /// Six ref int outputs in Left, Top, Right, Bottom, Width, Height order, each needing an
        /// assigned variable before the call; UnitMode is again the memberless
        /// DeviceUnitModeConstants.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(28)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GetPaperSize(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            ref int Left, 
            ref int Top, 
            ref int Right, 
            ref int Bottom, 
            ref int Width, 
            ref int Height, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        /// <summary>
        /// Takes no arguments; the bool result is the only thing returned to the caller.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(29)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrintDialog();
        
        /// <summary>
        /// Mode is a PrintModeConstants, 0 ikPrinterName, 1 ikPrintFileName or 2 ikDevMode; any
        /// other integer cast to the enum still compiles and is passed through.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(30)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrintCreateDC(
            [global::System.Runtime.InteropServices.InAttribute()] ImageKit9Lib.PrintModeConstants Mode);
        
        /// <summary>
        /// Takes no device handle, so which DC it deletes is not named in the call.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(31)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PrintDeleteDC();
        
        /// <summary>
        /// Parameterless; no handle value is returned to managed code, only the bool result.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(32)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GetDevModeHandle();
        
        /// <summary>
        /// Parameterless like GetDevModeHandle, with a bool result.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(33)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool ReleaseDevModeHandle();
        
        /// <summary>
        /// DefaultPrinterNo is a ref short, so its value goes in and may come back changed; the int
        /// result is a separate output from it.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(34)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int EnumPrinters(
            ref short DefaultPrinterNo);
        
        /// <summary>
        /// Parameterless; whatever port it obtains is not returned through this signature, which
        /// yields only a bool.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(35)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GetPrinterPort();
        
        /// <summary>
        /// GetDevModeInfo and SetDevModeInfo are parameterless, so any device-mode data they move
        /// is not in the call itself.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(36)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GetDevModeInfo();
        
        /// <summary>
        /// Parameterless counterpart of GetDevModeInfo, with a bool result.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(37)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool SetDevModeInfo();
        
        /// <summary>
        /// The only method here returning void, so the caller gets no success flag; a failing
        /// HRESULT still arrives as an exception.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(38)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClearProperty();
        
        /// <summary>
        /// PortNames is marshalled as a BSTR in both directions: the string in the variable goes
        /// in, and the variable receives whatever string the callee leaves; a null string crosses
        /// as a null BSTR.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(39)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int EnumPorts(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string PortNames);
        
        /// <summary>
        /// Same shape as Polygon: ref x, ref y and a separate Points count.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(40)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PolyBezier(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            ref int x, 
            ref int y, 
            int Points, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Same five-value shape as FillRect.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(41)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool FrameRect(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Unlike FrameRect it takes an hDC and a UnitMode rather than DeviceValue and DeviceMode,
        /// matching the unit-based calls such as GetTextExtent.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(42)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool DrawFocusRect(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            int Left, 
            int Top, 
            int Right, 
            int Bottom, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        /// <summary>
        /// Four ref outputs: PaperNames as a BSTR, PaperNumbers as a short, Width and Height as
        /// ints; each is typed as a single value, not an array, in this form.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(43)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int EnumPaperSizes(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string PaperNames, 
            ref short PaperNumbers, 
            ref int Width, 
            ref int Height);
        
        /// <summary>
        /// BinNames crosses as a BSTR and BinNumbers as a ref short, both in and out.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(44)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int EnumPaperBins(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string BinNames, 
            ref short BinNumbers);
        
        /// <summary>
        /// Two ref int outputs; the int result is separate from both.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(45)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int EnumResolutions(
            ref int XResolutions, 
            ref int YResolutions);
        
        /// <summary>
        /// CapNo is a PrinterCapabilityConstants: ikPrinterPaperSize 0, ikPrinterPaperBin 1,
        /// ikPrinterResolution 2; the int result is the only output.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(46)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetArrayNum(
            [global::System.Runtime.InteropServices.InAttribute()] ImageKit9Lib.PrinterCapabilityConstants CapNo);
        
        /// <summary>
        /// Parameterless with a bool result; no printer name comes back through this signature.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(47)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GetDefaultPrinter();
        
        /// <summary>
        /// Parameterless, so the printer it sets is not named in the call.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(48)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool SetDefaultPrinter();
        
        /// <summary>
        /// Eleven arguments: after the box come BrushType and Style as shorts, ImageHandle as a
        /// second handle-sized int, TextRenderingHint as a short, and FormatFlags as the memberless
        /// StringFormatFlagsConstants, so flags go in as a cast integer.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(49)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool DrawString(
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
        
        /// <summary>
        /// AreaWidth and AreaHeight go in by value; Width and Height come back as ref floats,
        /// charactersFitted and linesFilled as ref ints. FormatFlags and UnitMode are both
        /// memberless enums and take cast integers.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(50)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool MeasureString(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            int AreaWidth, 
            int AreaHeight, 
            ref float Width, 
            ref float Height, 
            ref int charactersFitted, 
            ref int linesFilled, 
            ImageKit9Lib.StringFormatFlagsConstants FormatFlags, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        /// <summary>
        /// Parameterless with a bool result, like the other device-mode handle calls.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(51)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool SaveDevModeHandle();
        
        /// <summary>
        /// Each output is a ref object marshalled as a VARIANT, so the caller gets back a boxed
        /// value whose runtime type the COM side sets and must check it before casting; a null
        /// object goes in as an empty VARIANT.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(52)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GetPixelVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            int x, 
            int y, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Red, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Green, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Blue, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Unlike Polygon, x and y are each one VARIANT and no Points count is passed.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(53)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PolygonVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object x, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object y, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Same VARIANT form as PolygonVariant, with no separate point count.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(54)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PolylineVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object x, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object y, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Same VARIANT form as PolygonVariant, with no separate point count.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(55)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool PolyBezierVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int DeviceValue, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object x, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object y, 
            ImageKit9Lib.OutPutDeviceModeConstants DeviceMode);
        
        /// <summary>
        /// Width and Height come back as VARIANTs; UnitMode is still the memberless
        /// DeviceUnitModeConstants.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(56)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GetTextExtentVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Width, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Height, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        /// <summary>
        /// Six VARIANT outputs in the same Left, Top, Right, Bottom, Width, Height order as
        /// GetPaperSize.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(57)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool GetPaperSizeVariant(
            [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.ComAliasNameAttribute("ImageKit9Lib.LONG_PTR")] int hDC, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Left, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Top, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Right, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Bottom, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Width, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Height, 
            ImageKit9Lib.DeviceUnitModeConstants UnitMode);
        
        /// <summary>
        /// DefaultPrinterNo crosses as a VARIANT instead of a ref short; the int result is
        /// unchanged from EnumPrinters.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(58)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int EnumPrintersVariant(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object DefaultPrinterNo);
        
        /// <summary>
        /// The four outputs of EnumPaperSizes, in the same order, each as a VARIANT, so their
        /// runtime types must be checked before casting.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(59)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int EnumPaperSizesVariant(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object PaperNames, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object PaperNumbers, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Width, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Height);
        
        /// <summary>
        /// BinNames and BinNumbers as VARIANTs, in the order EnumPaperBins uses.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(60)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int EnumPaperBinsVariant(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object BinNames, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object BinNumbers);
        
        /// <summary>
        /// XResolutions and YResolutions as VARIANTs in place of ref ints.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(61)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int EnumResolutionsVariant(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object XResolutions, 
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object YResolutions);
        
        /// <summary>
        /// PortNames as a VARIANT rather than a BSTR string.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(62)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int EnumPortsVariant(
            [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] ref object PortNames);
        
        /// <summary>
        /// Width, Height, charactersFitted and linesFilled come back as VARIANTs, while AreaWidth
        /// and AreaHeight stay plain by-value ints as in MeasureString.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(63)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool MeasureStringVariant(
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
}
