namespace ImageKit9Lib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	using stdole;

	/// <summary>
	/// Binds a COM interface by its IID. With no InterfaceType attribute the runtime treats it as
	/// dual, so early-bound calls go through the vtable in declaration order. Members must keep
	/// this order and signature, or later calls reach the wrong native slot. The DispId values are
	/// used only for late-bound IDispatch calls.
	/// </summary>
	[ComImport, TypeLibType((short)4288), Guid("ADC0BD43-BE9A-413C-82AC-78253BC2E731")]
	public interface IScan
	{
		/// <summary>
		/// Without PreserveSig, the native return is handled as an HRESULT. A failure code throws a
		/// COMException instead of yielding false, and the bool seen here is the retval, marshaled
		/// as a VARIANT_BOOL. The HWND value travels as a 32-bit int.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		bool Initialize([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int HWND, short MajorNum, short MinorNum, [MarshalAs(UnmanagedType.BStr)] string VersionInfo, [MarshalAs(UnmanagedType.BStr)] string Manufacturer, [MarshalAs(UnmanagedType.BStr)] string ProductFamily, [MarshalAs(UnmanagedType.BStr)] string ProductName);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		bool Select();

		/// <summary>
		/// Index is passed by reference, so the component can write back through it; ExecVariant is
		/// the VARIANT form of the same call.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		bool Exec([In] ref int Index);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		bool GetPhysicalSize(ref float Width, ref float Height);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
		bool List();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
		bool GetDSInfo();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
		bool OpenDS();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
		bool GetMinimumSize(ref float Width, ref float Height);

		/// <summary>
		/// Returns int, as do GetCapEnum and the two matching Variant methods. The rest of IScan
		/// return bool, except ClearProperty, which returns nothing. List is one short passed by
		/// reference, with ListNum passed beside it by value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
		int GetBitDepth(ref short List, short ListNum);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
		bool GetCapRange([In] ScanCapabilityConstants CapNo, ref short ConType);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
		bool CloseDS();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
		bool Terminate();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
		bool IsCapSupported([In] ScanCapabilityConstants CapNo, ref int Value);

		/// <summary>
		/// ConType, List, CurrentIndex and DefaultIndex are all by reference, so one call can fill
		/// all four; ListNum is the only by-value argument after CapNo.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
		int GetCapEnum([In] ScanCapabilityConstants CapNo, ref short ConType, ref float List, ref int CurrentIndex, ref int DefaultIndex, int ListNum);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(16)]
		bool IsOpenDS();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(17)]
		void ClearProperty();

		/// <summary>
		/// UnmanagedType.Struct on an object marshals it as a VARIANT. Because it is Optional on a
		/// ComImport interface, C# callers may omit it, and the compiler then sends Type.Missing.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(18)]
		bool ExecVariant([In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Index);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(19)]
		bool GetPhysicalSizeVariant([MarshalAs(UnmanagedType.Struct)] ref object Width, [MarshalAs(UnmanagedType.Struct)] ref object Height);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(20)]
		bool GetMinimumSizeVariant([MarshalAs(UnmanagedType.Struct)] ref object Width, [MarshalAs(UnmanagedType.Struct)] ref object Height);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(21)]
		int GetBitDepthVariant([MarshalAs(UnmanagedType.Struct)] ref object List);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(22)]
		bool GetCapRangeVariant([In] ScanCapabilityConstants CapNo, [MarshalAs(UnmanagedType.Struct)] ref object ConType);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(23)]
		bool IsCapSupportedVariant([In] ScanCapabilityConstants CapNo, [MarshalAs(UnmanagedType.Struct)] ref object Value);

		/// <summary>
		/// Unlike GetCapEnum it takes no ListNum count, and all four outputs are VARIANT
		/// references.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(24)]
		int GetCapEnumVariant([In] ScanCapabilityConstants CapNo, [MarshalAs(UnmanagedType.Struct)] ref object ConType, [MarshalAs(UnmanagedType.Struct)] ref object List, [MarshalAs(UnmanagedType.Struct)] ref object CurrentIndex, [MarshalAs(UnmanagedType.Struct)] ref object DefaultIndex);

		/// <summary>
		/// The runtime builds a BSTR from FileName for the duration of the call; FreeTwain takes no
		/// arguments.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(25)]
		bool LoadTwain([In, MarshalAs(UnmanagedType.BStr)] string FileName);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(26)]
		bool FreeTwain();
	}

	/// <summary>
	/// The same vtable-order rule as IScan applies to these three methods.
	/// </summary>
	[ComImport, TypeLibType((short)4288), Guid("A91660E6-F0B7-43D6-A549-7107899E894A")]
	public interface IVector
	{
		/// <summary>
		/// The return is a LONG_PTR-aliased value carried as a 32-bit int. This is the same C# type
		/// that ImageKitClass uses for the ImageHandle parameters of GetMemorySize and FreeMemory.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		[return: ComAliasName("ImageKit9Lib.LONG_PTR")]
		int CreateImage([In] CreateVectImageConstants Type, int Width, int Height, int Xdpi, int Ydpi);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		bool RasterToVector([In] bool BlackOnWhite, short Tolerance, int TimeOutSeconds);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		bool VectorToRaster([In] short BitCount, bool bDxfBlack, short BackRed, short BackGreen, short BackBlue);
	}

	/// <summary>
	/// Implicit numbering gives None 0, Auto 1, LowPass 2, BandPass 3 and HiPass 4.
	/// </summary>
	[Guid("F8B3073F-E511-4F53-8008-A0F948F920CE")]
	public enum ImageFilterConstants
	{
		ikImageFilterNone,
		ikImageFilterAuto,
		ikImageFilterLowPass,
		ikImageFilterBandPass,
		ikImageFilterHiPass,
		/// <summary>
		/// The explicit 3 and 4 give Text the value of BandPass and FineLine the value of HiPass. A
		/// switch cannot have case labels for both names of a pair, and ToString on 3 or 4 may
		/// print either name.
		/// </summary>
		ikImageFilterText = 3,
		ikImageFilterFineLine = 4
	}

	/// <summary>
	/// ikErrorImage is 0, so default(ImageKindConstants) reads as the error kind; COLOR_IMAGE is 7
	/// and BINARY_IMAGE is 8.
	/// </summary>
	[Guid("AA8CE4F4-2531-4EA6-9B95-913C824E219F")]
	public enum ImageKindConstants
	{
		ikErrorImage,
		ikRasterImage,
		ikVectorWMF,
		ikVectorEMF,
		ikVectorDXF,
		ikVectorSVG,
		ikVectorSXF,
		COLOR_IMAGE,
		BINARY_IMAGE
	}

	/// <summary>
	/// A ComImport class whose Guid is its CLSID, so new ImageKitClass() asks COM to create the
	/// object. Every member is extern and forwards to that object. ComSourceInterfaces lists the
	/// event interface as a null-separated string ending in a double null. The runtime uses it to
	/// connect .NET event handlers to the object.
	/// </summary>
	[ComImport, Guid("B336122E-61D8-46E8-822B-17A7BA54CC57"), TypeLibType((short)34), ClassInterface((short)0), ComSourceInterfaces("ImageKit9Lib._IImageKitEvents\0\0")]
	public class ImageKitClass : IImageKit, ImageKit, _IImageKitEvents_Event
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[TypeLibFunc((short)12), DispId(-523)]
		public virtual extern void let_Picture([In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IPictureDisp")] IPictureDisp ppPicture);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(-552)]
		public virtual extern void About();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
		public virtual extern void Refresh();

		[TypeLibFunc((short)64), DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Display([In] DispModeConstants DispMode);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
		public virtual extern bool Zoom([In] int Left, int Top, int Right, int Bottom);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
		public virtual extern bool ScrollImage([In] ScrollDirConstants Dir);

		/// <summary>
		/// ImageHandle is a LONG_PTR-aliased int, the same type that CopyImage, both CreateImage
		/// methods and BitmapFromDib return.
		/// </summary>
		[DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int GetMemorySize([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
		public virtual extern bool FreeMemory([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);

		[DispId(16), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern short GetSystemPalette();

		[DispId(17), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GetDpi();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(18)]
		public virtual extern bool SetDpi();

		/// <summary>
		/// Red, Green and Blue are single shorts passed by reference, and ImageHandle is required
		/// here. GetPaletteVariant takes VARIANTs instead and makes the handle optional.
		/// </summary>
		[DispId(19), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GetPalette(ref short Red, ref short Green, ref short Blue, [ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);

		[DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool SetPalette([In] ref short Red, ref short Green, ref short Blue, [ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);

		[DispId(21), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GetOneBitPalCount(ref int Pal0, ref int Pal1, [ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);

		/// <summary>
		/// Takes one LONG_PTR-aliased int and returns another of the same type.
		/// </summary>
		[return: ComAliasName("ImageKit9Lib.LONG_PTR")]
		[DispId(22), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int CopyImage([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);

		[return: ComAliasName("ImageKit9Lib.LONG_PTR")]
		[DispId(23), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int CreateImage([In] int Width, int Height, short BitCount, short Red, short Green, short Blue);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(24)]
		public virtual extern bool GetFromClipBrd();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(25)]
		public virtual extern bool SetToClipBrd();

		[DispId(26), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void ClearClipBrd();

		[DispId(27), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool IsClipBrdData();

		/// <summary>
		/// Both handles arrive as ints. BitmapFromDib goes the other way and returns an int, and
		/// DeleteBitmapObject takes an int of the same alias.
		/// </summary>
		[DispId(28), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DibFromBitmap([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hBm, [ComAliasName("ImageKit9Lib.LONG_PTR")] int hPal);

		[return: ComAliasName("ImageKit9Lib.LONG_PTR")]
		[MethodImpl(MethodImplOptions.InternalCall), DispId(29)]
		public virtual extern int BitmapFromDib([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);

		[DispId(30), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DeleteBitmapObject([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hBitmap);

		/// <summary>
		/// The destination and source device-context handles are ints, and dwRop is an int;
		/// StretchBlt adds separate source width and height.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(31)]
		public virtual extern bool BitBlt([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hDCDst, int XDst, int YDst, int Width, int Height, [ComAliasName("ImageKit9Lib.LONG_PTR")] int hDCSrc, int XSrc, int YSrc, int dwRop);

		[DispId(32), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool StretchBlt([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hDCDst, int XDst, int YDst, int WidthDst, int HeightDst, [ComAliasName("ImageKit9Lib.LONG_PTR")] int hDCSrc, int XSrc, int YSrc, int WidthSrc, int HeightSrc, int dwRop);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(33)]
		public virtual extern bool GetImageType();

		[DispId(34), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GetDpiFromHdc([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hDC, ref int Xdpi, ref int Ydpi);

		/// <summary>
		/// ImageHandle is an Optional VARIANT passed by value, so C# callers may leave it out and
		/// Type.Missing is sent in its place.
		/// </summary>
		[DispId(35), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GetPaletteVariant([MarshalAs(UnmanagedType.Struct)] ref object Red, [MarshalAs(UnmanagedType.Struct)] ref object Green, [MarshalAs(UnmanagedType.Struct)] ref object Blue, [In, MarshalAs(UnmanagedType.Struct), Optional] object ImageHandle);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(36)]
		public virtual extern bool SetPaletteVariant([In, MarshalAs(UnmanagedType.Struct)] ref object Red, [MarshalAs(UnmanagedType.Struct)] ref object Green, [MarshalAs(UnmanagedType.Struct)] ref object Blue, [In, MarshalAs(UnmanagedType.Struct), Optional] object ImageHandle);

		[DispId(37), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GetOneBitPalCountVariant([MarshalAs(UnmanagedType.Struct)] ref object Pal0, [MarshalAs(UnmanagedType.Struct)] ref object Pal1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object ImageHandle);

		[DispId(38), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GetDpiFromHdcVariant([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hDC, [MarshalAs(UnmanagedType.Struct)] ref object Xdpi, [MarshalAs(UnmanagedType.Struct)] ref object Ydpi);

		/// <summary>
		/// Float forms beside GetDpi and SetDpi, which take no arguments; GetDpiF hands both values
		/// back through its ref parameters.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(39)]
		public virtual extern bool GetDpiF(ref float Xdpi, ref float Ydpi);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(40)]
		public virtual extern bool SetDpiF([In] float Xdpi, float Ydpi);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(41)]
		public virtual extern bool GetDpiVariant([MarshalAs(UnmanagedType.Struct)] ref object Xdpi, [MarshalAs(UnmanagedType.Struct)] ref object Ydpi);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(42)]
		public virtual extern bool DisplayImage();
	}

	/// <summary>
	/// Values run from 0 for ikIMENone to 10 for ikIMECode, in the listed order.
	/// </summary>
	[Guid("289515CA-C8E5-4AD2-88AC-1167CD62164F")]
	public enum ImeModeConstants
	{
		ikIMENone,
		ikIMEZenHirakana,
		ikIMEZenKatakana,
		ikIMEHanKatakana,
		ikIMEZenAlphaNumeric,
		ikIMEHanAlphaNumeric,
		ikIMEPhrasepredict,
		ikIMEAutomatic,
		ikIMEPlauralclause,
		ikIMEConversation,
		ikIMECode
	}

	/// <summary>
	/// ikOutside is 0, so an unset value means outside.
	/// </summary>
	[Guid("D905981B-4999-4718-AA4C-1B85D365C68E")]
	public enum InOutSelectModeConstants
	{
		ikOutside,
		ikInside
	}

	/// <summary>
	/// Values are 0 to 2, with ikNonHatch as the default.
	/// </summary>
	[Guid("5CA0C214-3887-4BCA-89C2-F8BE40AA8A93")]
	public enum InvalidHatchConstants
	{
		ikNonHatch,
		ikShowHatch,
		ikTransparentHatch
	}

	/// <summary>
	/// ik411 is 0, ik422 is 1 and ik444 is 2.
	/// </summary>
	[Guid("8F36E02D-9604-42AA-961D-EF8B5A5625E0")]
	public enum JpegSubsampConstants
	{
		ik411,
		ik422,
		ik444
	}

	[Guid("56BD95B2-B225-468B-AEFC-9D033EE65544")]
	public enum LoadFileConstants
	{
		/// <summary>
		/// ikLoad is 0, ikLoadJPEG2000 is 12 and LF_NORMAL is 15, each following the previous by
		/// one.
		/// </summary>
		ikLoad,
		ikLoadBMP,
		ikLoadJPEG,
		ikLoadGIF,
		ikLoadTIFF,
		ikLoadPNG,
		ikLoadFPX,
		ikLoadPCX,
		ikLoadWMF,
		ikLoadEMF,
		ikLoadDXF,
		ikLoadSVG,
		ikLoadJPEG2000,
		ikLoadSXFP21,
		ikLoadSXFSFC,
		LF_NORMAL
	}

	/// <summary>
	/// A ComImport coclass created by CLSID like ImageKitClass. Show's first parameter shares the
	/// method's name, which C# allows.
	/// </summary>
	[ComImport, ClassInterface((short)0), Guid("12E58712-82CD-4ABA-84DB-5CF3469AFAA9")]
	public class MagnifierClass : IMagnifier, Magnifier
	{
		/// <summary>
		/// The bool Show argument marshals by default as a VARIANT_BOOL, and Scale as a double.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		public virtual extern bool Show([In] bool Show, int x, int y, double Scale);
	}

	[Guid("7AE42757-0C65-4DDE-A171-B885E3E3D8BC")]
	public enum MagnifierTypeConstants
	{
		ikRectangleMagnifier,
		ikRoundRectMagnifier,
		ikEllipseMagnifier
	}

	/// <summary>
	/// ikDisable is 0, so the default value turns the wheel off.
	/// </summary>
	[Guid("99635A59-98BF-4611-A403-20394E440478")]
	public enum MouseWheelConstants
	{
		ikDisable,
		ikVertical,
		ikHorizontal
	}

	/// <summary>
	/// Values are 0 to 3, with None as the default.
	/// </summary>
	[Guid("90C8A1A7-8C2E-4257-AEE7-68C1926242CC")]
	public enum NoiseFilterConstants
	{
		ikNoiseFilterNone,
		ikNoiseFilterAuto,
		ikNoiseFilterLonePixel,
		ikNoiseFilterMajorityRule
	}

	/// <summary>
	/// ikScreen is 0, ikPrinter 1 and ikMemoryHandle 2.
	/// </summary>
	[Guid("12233D27-A67A-477D-BCDF-EC1C764AA6C1")]
	public enum OutPutDeviceModeConstants
	{
		ikScreen,
		ikPrinter,
		ikMemoryHandle
	}

	[Guid("5F02BBE7-0F24-441F-B52E-BB87C91C68F5")]
	public enum OverScanConstants
	{
		/// <summary>
		/// Values run from ikScanNone 0 to ikScanAll 4.
		/// </summary>
		ikScanNone,
		ikScanAuto,
		ikScanTopBottom,
		ikScanLeftRight,
		ikScanAll
	}

	[Guid("F903326F-02BE-49F0-B7D1-BB728B6890CF")]
	public enum PaintModeConstants
	{
		ikBorder,
		ikSurface
	}

	/// <summary>
	/// Same coclass pattern as MagnifierClass, with a one-argument Show.
	/// </summary>
	[Guid("90464792-8470-4B78-AD11-EAAFF85274CD"), ComImport, ClassInterface((short)0)]
	public class PanWindowClass : IPanWindow, PanWindow
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		public virtual extern bool Show([In] bool Show);
	}

	[Guid("A82B4132-D591-4750-A9FE-7E9C029592FC")]
	public enum PenModeConstants
	{
		/// <summary>
		/// Numbering starts at 1, so members run from ikPenModeBlack 1 to ikPenModeWhite 16. The
		/// value 0, which default(PenModeConstants) yields, names no member.
		/// </summary>
		ikPenModeBlack = 1,
		ikPenModeNotMergePen,
		ikPenModeMaskNotPen,
		ikPenModeNotCopyPen,
		ikPenModeMaskPenNot,
		ikPenModeNot,
		ikPenModeXorPen,
		ikPenModeNotMaskPen,
		ikPenModeMaskPen,
		ikPenModeNotXorPen,
		ikPenModeNop,
		ikPenModeMergeNotPen,
		ikPenModeCopyPen,
		ikPenModeMergePenNot,
		ikPenModeMergePen,
		ikPenModeWhite
	}

	[Guid("7497E254-BBAE-47EC-A930-43B6870B1B4C")]
	public enum PenSizeConstants
	{
		/// <summary>
		/// Numbering starts at 0, so each value is one less than the digit in its name; for
		/// example, ikPenSize3 is 2.
		/// </summary>
		ikPenSize1,
		ikPenSize2,
		ikPenSize3,
		ikPenSize4,
		ikPenSize5
	}

	[Guid("05F272E8-A599-4068-849F-B44600489B7F")]
	public enum PenStyleConstants
	{
		/// <summary>
		/// ikPenNull is 0, and the values run to ikPenInsideFrame at 6.
		/// </summary>
		ikPenNull,
		ikPenSolid,
		ikPenDash,
		ikPenDot,
		ikPenDashDot,
		ikPenDashDotDot,
		ikPenInsideFrame
	}
}
