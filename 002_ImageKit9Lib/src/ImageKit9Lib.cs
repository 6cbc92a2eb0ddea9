/*
 * Declares the managed COM interop view of an imaging ActiveX control and of two companion
 * objects, a magnifier and a pan window. IImageKit carries the control's methods: display, zoom
 * and scroll, image handles, palettes, DPI, the clipboard, and device-context blits. Each of the
 * three interfaces is paired with a same-named coclass interface, so that new on the interface
 * name creates the class named in its CoClass attribute. No member has a managed body; every call
 * goes through the runtime's COM interop to the native object.
 */
namespace ImageKit9Lib
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;

    /// <summary>
    /// With no InterfaceType attribute the interface is treated as dual, so the declaration order
    /// of its members must match the native vtable, and each DispId must match the type library for
    /// late-bound calls. Inserting, removing or reordering a member shifts every later slot. As
    /// with any ComImport interface without PreserveSig, a failing HRESULT throws a COMException,
    /// so a false result is a value the control chose to return, not a failed call.
    /// </summary>
    [ComImport, TypeLibType((short) 0x10c0), Guid("EDFF115B-4B46-4A57-BD90-D5BEB45147FE")]
    public interface IImageKit
    {
        /// <summary>
        /// The SpecialName let_ form is a by-value property put: assigning a picture object sets
        /// the control's Picture property.
        /// </summary>
        [TypeLibFunc(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(-523)]
        void let_Picture([In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp ppPicture);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-552)]
        void About();
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Refresh();
        /// <summary>
        /// Display, Zoom and ScrollImage return a bool from the control; Zoom takes a rectangle as
        /// four edges (Left, Top, Right, Bottom) rather than an origin and size.
        /// </summary>
        [TypeLibFunc(0x40), DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Display([In] DispModeConstants DispMode);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        bool Zoom([In] int Left, int Top, int Right, int Bottom);
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool ScrollImage([In] ScrollDirConstants Dir);
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetMemorySize([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FreeMemory([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short GetSystemPalette();
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetDpi();
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool SetDpi();
        [DispId(0x13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetPalette(ref short Red, ref short Green, ref short Blue, [ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool SetPalette([In] ref short Red, ref short Green, ref short Blue, [ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);
        [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetOneBitPalCount(ref int Pal0, ref int Pal1, [ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);
        [return: ComAliasName("ImageKit9Lib.LONG_PTR")]
        [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int CopyImage([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);
        [return: ComAliasName("ImageKit9Lib.LONG_PTR")]
        [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int CreateImage([In] int Width, int Height, short BitCount, short Red, short Green, short Blue);
        [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetFromClipBrd();
        [DispId(0x19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool SetToClipBrd();
        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ClearClipBrd();
        [DispId(0x1b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool IsClipBrdData();
        [DispId(0x1c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DibFromBitmap([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hBm, [ComAliasName("ImageKit9Lib.LONG_PTR")] int hPal);
        [return: ComAliasName("ImageKit9Lib.LONG_PTR")]
        [DispId(0x1d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int BitmapFromDib([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int ImageHandle);
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBitmapObject([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hBitmap);
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool BitBlt([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hDCDst, int XDst, int YDst, int Width, int Height, [ComAliasName("ImageKit9Lib.LONG_PTR")] int hDCSrc, int XSrc, int YSrc, int dwRop);
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool StretchBlt([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hDCDst, int XDst, int YDst, int WidthDst, int HeightDst, [ComAliasName("ImageKit9Lib.LONG_PTR")] int hDCSrc, int XSrc, int YSrc, int WidthSrc, int HeightSrc, int dwRop);
        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetImageType();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x22)]
        bool GetDpiFromHdc([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hDC, ref int Xdpi, ref int Ydpi);
        [DispId(0x23), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetPaletteVariant([MarshalAs(UnmanagedType.Struct)] ref object Red, [MarshalAs(UnmanagedType.Struct)] ref object Green, [MarshalAs(UnmanagedType.Struct)] ref object Blue, [Optional, MarshalAs(UnmanagedType.Struct), In] object ImageHandle);
        [DispId(0x24), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool SetPaletteVariant([In, MarshalAs(UnmanagedType.Struct)] ref object Red, [MarshalAs(UnmanagedType.Struct)] ref object Green, [MarshalAs(UnmanagedType.Struct)] ref object Blue, [Optional, MarshalAs(UnmanagedType.Struct), In] object ImageHandle);
        [DispId(0x25), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetOneBitPalCountVariant([MarshalAs(UnmanagedType.Struct)] ref object Pal0, [MarshalAs(UnmanagedType.Struct)] ref object Pal1, [Optional, MarshalAs(UnmanagedType.Struct), In] object ImageHandle);
        [DispId(0x26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetDpiFromHdcVariant([In, ComAliasName("ImageKit9Lib.LONG_PTR")] int hDC, [MarshalAs(UnmanagedType.Struct)] ref object Xdpi, [MarshalAs(UnmanagedType.Struct)] ref object Ydpi);
        [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetDpiF(ref float Xdpi, ref float Ydpi);
        [DispId(40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool SetDpiF([In] float Xdpi, float Ydpi);
        [DispId(0x29), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetDpiVariant([MarshalAs(UnmanagedType.Struct)] ref object Xdpi, [MarshalAs(UnmanagedType.Struct)] ref object Ydpi);
        [DispId(0x2a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DisplayImage();
    }

    [ComImport, TypeLibType((short) 0x10c0), Guid("A3386EB2-68F3-45BA-980E-34E5E7C42C9E")]
    public interface IMagnifier
    {
        /// <summary>
        /// The first parameter shares the method's name. x and y give a position, and Scale is a
        /// double, unlike the integer-only coordinates used elsewhere.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Show([In] bool Show, int x, int y, double Scale);
    }

    [ComImport, TypeLibType((short) 0x10c0), Guid("B3FBDCC1-4B78-48D1-ABEA-A88F358A106A")]
    public interface IPanWindow
    {
        /// <summary>
        /// The pan window interface has a single member that toggles visibility. Its DispId 2
        /// matches the magnifier's Show.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        bool Show([In] bool Show);
    }

    /// <summary>
    /// Coclass interfaces: each carries its default interface's Guid and names the class that
    /// creates it, so callers can write new ImageKit() and get an ImageKitClass.
    /// </summary>
    [ComImport, Guid("EDFF115B-4B46-4A57-BD90-D5BEB45147FE"), CoClass(typeof(ImageKitClass))]
    public interface ImageKit : IImageKit, _IImageKitEvents_Event
    {
    }

    /// <summary>
    /// The control's events reach callers through the AxImageKit wrapper, so none are declared
    /// here.
    /// </summary>
    [TypeLibType((short) 0x10), ComVisible(false)]
    public interface _IImageKitEvents_Event
    {
    }

    /// <summary>
    /// Unlike ImageKit, Magnifier and PanWindow add no events interface, so their coclass
    /// interfaces expose only their one default interface.
    /// </summary>
    [ComImport, Guid("A3386EB2-68F3-45BA-980E-34E5E7C42C9E"), CoClass(typeof(MagnifierClass))]
    public interface Magnifier : IMagnifier
    {
    }

    [ComImport, Guid("B3FBDCC1-4B78-48D1-ABEA-A88F358A106A"), CoClass(typeof(PanWindowClass))]
    public interface PanWindow : IPanWindow
    {
    }
}
