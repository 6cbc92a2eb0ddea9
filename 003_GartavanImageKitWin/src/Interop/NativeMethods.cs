/*
 * Declares Win32 entry points and packed layouts for moving raw bytes through kernel32 global
 * memory and for pumping the user32 message queue. Global memory follows the usual Win32 order:
 * GlobalAlloc returns a handle, GlobalLock turns it into a pointer that CopyMemory can read or
 * write, then GlobalUnlock and GlobalFree release it. The bitmap structs describe
 * device-independent bitmap headers and colours byte for byte.
 */
using System;
using System.Drawing.Drawing2D;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Interop
{
    internal sealed class NativeMethods
    {
        internal const uint AllocFixed = 0u;

        internal const uint AllocShared = 1u;

        internal const uint AllocMoveable = 2u;

        internal const uint AllocDiscardable = 256u;

        internal const uint ReallocDefault = 0u;

        internal const uint ReallocMoveable = 2u;

        internal const uint AllocZeroed = 64u;

        /// <summary>
        /// Combination of AllocMoveable and AllocZeroed: 2 | 64 = 66, so one call yields a moveable
        /// block whose bytes start at zero.
        /// </summary>
        internal const uint AllocMoveableZeroed = 66u;

        internal const uint ReallocZeroed = 64u;

        internal const uint FreeNone = 0u;

        internal const uint FreeOne = 1u;

        [DllImport("kernel32.dll", ExactSpelling = true)]
        public static extern IntPtr GlobalAlloc(uint flags, uint size);

        [DllImport("kernel32.dll", ExactSpelling = true)]
        public static extern IntPtr GlobalLock(IntPtr handle);

        [DllImport("kernel32.dll", ExactSpelling = true)]
        public static extern IntPtr GlobalReAlloc(IntPtr hMem, uint size, uint flags);

        [DllImport("kernel32.dll", ExactSpelling = true)]
        public static extern IntPtr GlobalUnlock(IntPtr handle);

        [DllImport("kernel32.dll", ExactSpelling = true)]
        public static extern IntPtr GlobalFree(IntPtr handle);

        /// <summary>
        /// Bound to RtlMoveMemory, so overlapping source and destination ranges still copy
        /// correctly; Length counts bytes.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "RtlMoveMemory", ExactSpelling = true)]
        public static extern void CopyMemory(IntPtr Destination, IntPtr Source, uint Length);

        [DllImport("user32.dll", CharSet = CharSet.Ansi)]
        public static extern bool GetMessage(ref NativeMethods.MSG lpMsg, IntPtr hWnd, uint wMsgFilterMin, uint wMsgFilterMax);

        [DllImport("user32.dll", CharSet = CharSet.Ansi)]
        public static extern bool PeekMessage(ref NativeMethods.MSG lpMsg, IntPtr hWnd, uint wMsgFilterMin, uint wMsgFilterMax, uint wRemoveMsg);

        [DllImport("user32.dll", ExactSpelling = true)]
        public static extern bool TranslateMessage(ref NativeMethods.MSG lpMsg);

        [DllImport("user32.dll", CharSet = CharSet.Ansi)]
        public static extern int DispatchMessage(ref NativeMethods.MSG lpMsg);

        /// <summary>
        /// A header followed by a colour table mirrors the BITMAPINFO layout; Palette stays null
        /// until a caller supplies entries.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        internal class BitmapInfo
        {
            internal BitmapInfo()
            {
                this.Header = default(NativeMethods.BITMAPINFOHEADER);
                this.Palette = null;
            }

            internal NativeMethods.BITMAPINFOHEADER Header;

            internal NativeMethods.RGBQUAD[] Palette;
        }

        /// <summary>
        /// Packed to 12 bytes: 4 + 2 + 2 + 2 + 2.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        internal struct BITMAPCOREHEADER
        {
            internal uint bcSize;

            internal ushort bcWidth;

            internal ushort bcHeight;

            internal ushort bcPlanes;

            internal ushort bcBitCount;
        }

        /// <summary>
        /// Packed to 40 bytes, the value biSize carries for this header; a positive biHeight marks
        /// bottom-up rows.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        internal struct BITMAPINFOHEADER
        {
            internal uint biSize;

            internal int biWidth;

            internal int biHeight;

            internal ushort biPlanes;

            internal ushort biBitCount;

            internal uint biCompression;

            internal uint biSizeImage;

            internal int biXPelsPerMeter;

            internal int biYPelsPerMeter;

            internal uint biClrUsed;

            internal uint biClrImportant;
        }

        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        internal struct MSG
        {
            internal IntPtr hwnd;

            internal uint message;

            internal uint wParam;

            internal int lParam;

            internal uint time;

            internal int x;

            internal int y;
        }

        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        internal struct RGBQUAD
        {
            internal byte rgbBlue;

            internal byte rgbGreen;

            internal byte rgbRed;

            internal byte rgbReserved;
        }

        /// <summary>
        /// Pack = 1 keeps this at three bytes, so an array of it steps like a 24-bit pixel row with
        /// no padding between pixels.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        internal struct RGBTRIPLE
        {
            internal byte rgbtBlue;

            internal byte rgbtGreen;

            internal byte rgbtRed;
        }
    }
}
