namespace Gartavan.ImageKit.Win
{
	internal sealed partial class ImageSizeReader
	{
		// Image File Types
		private const int FileKindBmp = 1;
		private const int FileKindJpeg = 2;
		private const int FileKindGif = 3;
		private const int FileKindTiff = 4;
		private const int FileKindPng = 5;
		// ベクトル画像のファイル形式
		private const int FileKindWmf = 6;
		private const int FileKindPlaceableWmf = 7;
		private const int FileKindEmf = 8;
		private const uint WmfPlaceableKey = 2596720087u;

		private System.Drawing.Size imageSize;
		private bool exists;
		private bool retry;
		internal System.Drawing.Size Size
		{
			get
			{
				return Helper.GetImageSize(this);
			}
		}
		internal bool Exists
		{
			get
			{
				return Helper.GetFileExists(this);
			}
		}
		internal bool Retry
		{
			get
			{
				return Helper.GetNeedsRetry(this);
			}
		}

		internal struct ImageInfo
		{
			internal bool IsLoad;
			internal System.Drawing.Size Size;
		}

		private System.Collections.Generic.List<ImageInfo> sizes = new System.Collections.Generic.List<ImageInfo>();
		internal System.Collections.Generic.List<ImageInfo> Sizes
		{
			get
			{
				return this.sizes;
			}
		}

		internal ImageSizeReader()
		{
			this.imageSize = System.Drawing.Size.Empty;
			this.exists = this.retry = false;
			this.sizes = new System.Collections.Generic.List<ImageInfo>();
		}

		internal bool GetSize(string fileName)
		{
			return Helper.GetSizeImpl(this, fileName);
		}

		private int GetFileKind(string fileName)
		{
			return Helper.GetFileKindFromStream(this, fileName);
		}

		private int GetVectFileType(string fileName)
		{
			return Helper.GetVectorFileType(this, fileName);
		}

		private int IsWmfFile(string fileName)
		{
			return Helper.IsWmfFileCheck(this, fileName);
		}

		private int IsEmfFile(string fileName)
		{
			return Helper.IsEmfFileCheck(this, fileName);
		}

		private bool GetBmpSize(string fileName)
		{
			return Helper.GetBmpSizeImpl(this, fileName);
		}

		// 
		// Retrieves the width and height of a JPEG image.
		// 
		private bool GetJpegSize(string fileName)
		{
			return Helper.GetJpegSizeImpl(this, fileName);
		}

		// Aldusヘッダのチェックサムの計算
		private ushort ComputeAldusChecksum(byte[] WMF)
		{
			return Helper.ComputeAldusChecksumImpl(this, WMF);
		}

		private bool GetWmfSize(string fileName)
		{
			return Helper.GetWmfSizeImpl(this, fileName);
		}

		// Emf(aka.Windows EMF)ファイルのサイズ取得
		private bool GetEmfSize(string fileName)
		{
			return Helper.GetEmfSizeImpl(this, fileName);
		}

		// Gif(aka.Graphics Interchange Format)ファイルのサイズ取得
		private bool GetGifSize(string fileName)
		{
			return Helper.GetGifSizeImpl(this, fileName);
		}

		// Png(aka.Portable Network Graphics)ファイルのサイズ取得
		private bool GetPngSize(string fileName)
		{
			return Helper.GetPngSizeImpl(this, fileName);
		}

		// Tiff(aka.Tagged Image File Format)ファイルのサイズ取得
		private bool GetTiffSize(string fileName)
		{
			return Helper.GetTiffSizeImpl(this, fileName);
		}

		// TiffファイルのIFDからフィールドタグでフィールドサイズを取得
		// flgMOrderは、Intel順バイト並びはFALSE、Motolola順はTRUEで渡す。
		// arrayで渡される配列のうち４バイト目から12バイト目までがIFDレコード1つ分の情報である。
		private int GetTiffSizeSub(bool flgMOrder, byte[] array)
		{
			return Helper.GetTiffSizeSubImpl(this, flgMOrder, array);
		}

		private bool GetTiffCompression(bool flgMOrder, byte[] array)
		{
			return Helper.GetTiffCompressionImpl(this, flgMOrder, array);
		}

		internal partial class Helper
		{
			public Helper()
			{
			}

			internal static System.Drawing.Size GetEmptySize()
			{
				return System.Drawing.Size.Empty;
			}

			internal static System.Drawing.Size GetEmptySizeDefault()
			{
				return System.Drawing.Size.Empty;
			}

			internal static bool SizesEqual(System.Drawing.Size left, System.Drawing.Size right)
			{
				return left == right;
			}

			internal static long GetStreamLength(object stream)
			{
				return ((System.IO.Stream)stream).Length;
			}

			internal static int ReadStream(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static void DisposeStream(object stream)
			{
				((System.IDisposable)stream).Dispose();
			}

			internal static int ReadStreamHeader(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static ushort ReadUInt16(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static ushort ReadUInt16Second(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static ushort ReadUInt16Third(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static long SeekStream(object stream, long offset, System.IO.SeekOrigin origin)
			{
				return ((System.IO.Stream)stream).Seek(offset, origin);
			}

			internal static int ReadStreamMagic(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static uint ReadUInt32(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static ushort ReadUInt16Offset4(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static uint ReadUInt32Offset16(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static void DisposeFileStream(object stream)
			{
				((System.IDisposable)stream).Dispose();
			}

			internal static int ReadStreamHeader44(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static uint ReadUInt32Signature(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static uint ReadUInt32Offset40(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static void DisposeStreamB(object stream)
			{
				((System.IDisposable)stream).Dispose();
			}

			internal static int ReadStreamTiff(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static System.Text.Encoding GetDefaultEncoding()
			{
				return System.Text.Encoding.Default;
			}

			internal static string GetEncodedString(object encoding, byte[] bytes, int index, int count)
			{
				return ((System.Text.Encoding)encoding).GetString(bytes, index, count);
			}

			internal static bool StringsDiffer(string left, string right)
			{
				return left != right;
			}

			internal static uint ReadUInt32Alt(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static int ReadStreamJpeg(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static ushort ReadUInt16Alt(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static short ReadInt16(byte[] value, int startIndex)
			{
				return System.BitConverter.ToInt16(value, startIndex);
			}

			internal static int AbsoluteValue(int value)
			{
				return System.Math.Abs(value);
			}

			internal static int ReadStreamPng(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static int ReadInt32(byte[] value, int startIndex)
			{
				return System.BitConverter.ToInt32(value, startIndex);
			}

			internal static int ReadInt32Alt(byte[] value, int startIndex)
			{
				return System.BitConverter.ToInt32(value, startIndex);
			}

			internal static void DisposeStreamC(object stream)
			{
				((System.IDisposable)stream).Dispose();
			}

			internal static int ReadStreamGif(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static bool IsLittleEndianHost()
			{
				return System.BitConverter.IsLittleEndian;
			}

			internal static void ReverseArray(System.Array array)
			{
				System.Array.Reverse(array);
			}

			internal static ushort ReadUInt16Alt2(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static long GetStreamLengthAlt(object stream)
			{
				return ((System.IO.Stream)stream).Length;
			}

			internal static int ReadStreamAlt(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static bool IsLittleEndianAlt()
			{
				return System.BitConverter.IsLittleEndian;
			}

			internal static void ReverseArrayAlt(System.Array array)
			{
				System.Array.Reverse(array);
			}

			internal static ushort ReadUInt16Alt3(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static long GetStreamPosition(object stream)
			{
				return ((System.IO.Stream)stream).Position;
			}

			internal static int ReadStreamAlt2(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static bool IsLittleEndianAlt2()
			{
				return System.BitConverter.IsLittleEndian;
			}

			internal static void ReverseArrayAlt2(System.Array array)
			{
				System.Array.Reverse(array);
			}

			internal static ushort ReadUInt16Alt4(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static long SeekStreamAlt(object stream, long offset, System.IO.SeekOrigin origin)
			{
				return ((System.IO.Stream)stream).Seek(offset, origin);
			}

			internal static long GetStreamPositionAlt(object stream)
			{
				return ((System.IO.Stream)stream).Position;
			}

			internal static long SeekStreamAlt2(object stream, long offset, System.IO.SeekOrigin origin)
			{
				return ((System.IO.Stream)stream).Seek(offset, origin);
			}

			internal static int ReadStreamAlt3(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static bool IsLittleEndianAlt3()
			{
				return System.BitConverter.IsLittleEndian;
			}

			internal static void ReverseArrayAlt3(System.Array array)
			{
				System.Array.Reverse(array);
			}

			internal static ushort ReadUInt16Alt5(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static int ReadStreamAlt4(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static bool IsLittleEndianAlt4()
			{
				return System.BitConverter.IsLittleEndian;
			}

			internal static void ReverseArrayAlt4(System.Array array)
			{
				System.Array.Reverse(array);
			}

			internal static ushort ReadUInt16Alt6(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static void DisposeStreamD(object stream)
			{
				((System.IDisposable)stream).Dispose();
			}

			internal static ushort ReadUInt16Alt7(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static int ReadStreamAlt5(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static uint ReadUInt32Alt2(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static ushort ReadUInt16Alt8(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static short ReadInt16Alt(byte[] value, int startIndex)
			{
				return System.BitConverter.ToInt16(value, startIndex);
			}

			internal static short ReadInt16Alt2(byte[] value, int startIndex)
			{
				return System.BitConverter.ToInt16(value, startIndex);
			}

			internal static int AbsoluteValueAlt(int value)
			{
				return System.Math.Abs(value);
			}

			internal static short ReadInt16Alt3(byte[] value, int startIndex)
			{
				return System.BitConverter.ToInt16(value, startIndex);
			}

			internal static short ReadInt16Alt4(byte[] value, int startIndex)
			{
				return System.BitConverter.ToInt16(value, startIndex);
			}

			internal static int AbsoluteValueAlt2(int value)
			{
				return System.Math.Abs(value);
			}

			internal static void DisposeStreamE(object stream)
			{
				((System.IDisposable)stream).Dispose();
			}

			internal static int ReadStreamAlt6(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static uint ReadUInt32Alt3(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static System.Text.Encoding GetDefaultEncodingAlt()
			{
				return System.Text.Encoding.Default;
			}

			internal static string GetEncodedStringAlt(object encoding, byte[] bytes, int index, int count)
			{
				return ((System.Text.Encoding)encoding).GetString(bytes, index, count);
			}

			internal static bool StringsDifferAlt(string left, string right)
			{
				return left != right;
			}

			internal static ushort ReadUInt16Alt9(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static ushort ReadUInt16Alt10(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static void DisposeStreamF(object stream)
			{
				((System.IDisposable)stream).Dispose();
			}

			internal static int ReadStreamAlt7(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static System.Text.Encoding GetDefaultEncodingAlt2()
			{
				return System.Text.Encoding.Default;
			}

			internal static string GetEncodedStringAlt2(object encoding, byte[] bytes, int index, int count)
			{
				return ((System.Text.Encoding)encoding).GetString(bytes, index, count);
			}

			internal static bool StringsDifferAlt2(string left, string right)
			{
				return left != right;
			}

			internal static System.Text.Encoding GetDefaultEncodingAlt3()
			{
				return System.Text.Encoding.Default;
			}

			internal static string GetEncodedStringAlt3(object encoding, byte[] bytes, int index, int count)
			{
				return ((System.Text.Encoding)encoding).GetString(bytes, index, count);
			}

			internal static bool StringsDifferAlt3(string left, string right)
			{
				return left != right;
			}

			internal static bool StringsDifferAlt4(string left, string right)
			{
				return left != right;
			}

			internal static ushort ReadUInt16Alt11(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static ushort ReadUInt16Alt12(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static void DisposeStreamG(object stream)
			{
				((System.IDisposable)stream).Dispose();
			}

			internal static int ReadStreamAlt8(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static System.Text.Encoding GetDefaultEncodingAlt4()
			{
				return System.Text.Encoding.Default;
			}

			internal static string GetEncodedStringAlt4(object encoding, byte[] bytes, int index, int count)
			{
				return ((System.Text.Encoding)encoding).GetString(bytes, index, count);
			}

			internal static bool IsLittleEndianAlt5()
			{
				return System.BitConverter.IsLittleEndian;
			}

			internal static void ReverseRange(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static ushort ReadUInt16Alt13(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static bool StringsDifferAlt5(string left, string right)
			{
				return left != right;
			}

			internal static int ReadStreamAlt9(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static System.Text.Encoding GetDefaultEncodingAlt5()
			{
				return System.Text.Encoding.Default;
			}

			internal static string GetEncodedStringAlt5(object encoding, byte[] bytes, int index, int count)
			{
				return ((System.Text.Encoding)encoding).GetString(bytes, index, count);
			}

			internal static bool StringsDifferAlt6(string left, string right)
			{
				return left != right;
			}

			internal static bool IsLittleEndianAlt6()
			{
				return System.BitConverter.IsLittleEndian;
			}

			internal static void ReverseRangeAlt(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static void ReverseRangeAlt2(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static int ReadInt32Alt2(byte[] value, int startIndex)
			{
				return System.BitConverter.ToInt32(value, startIndex);
			}

			internal static int ReadInt32Alt3(byte[] value, int startIndex)
			{
				return System.BitConverter.ToInt32(value, startIndex);
			}

			internal static void DisposeStreamH(object stream)
			{
				((System.IDisposable)stream).Dispose();
			}

			internal static int ReadStreamAlt10(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static uint ReadUInt32Alt4(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static void ReverseRangeAlt3(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static uint ReadUInt32Alt5(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static long SeekStreamAlt3(object stream, long offset, System.IO.SeekOrigin origin)
			{
				return ((System.IO.Stream)stream).Seek(offset, origin);
			}

			internal static int ReadStreamAlt11(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static void ReverseRangeAlt4(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static ushort ReadUInt16Alt14(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static long SeekStreamAlt4(object stream, long offset, System.IO.SeekOrigin origin)
			{
				return ((System.IO.Stream)stream).Seek(offset, origin);
			}

			internal static int ReadStreamAlt12(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static void ReverseRangeAlt5(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static ushort ReadUInt16Alt15(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static System.Drawing.Size GetEmptySizeAlt()
			{
				return System.Drawing.Size.Empty;
			}

			internal static int ReadStreamAlt13(object stream, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Out] byte[] buffer, int offset, int count)
			{
				return ((System.IO.Stream)stream).Read(buffer, offset, count);
			}

			internal static void ReverseRangeAlt6(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static uint ReadUInt32Alt6(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static long SeekStreamAlt5(object stream, long offset, System.IO.SeekOrigin origin)
			{
				return ((System.IO.Stream)stream).Seek(offset, origin);
			}

			internal static void DisposeStreamI(object stream)
			{
				((System.IDisposable)stream).Dispose();
			}

			internal static void ReverseRangeAlt7(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static ushort ReadUInt16Alt16(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static void ReverseRangeAlt8(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static ushort ReadUInt16Alt17(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static void ReverseRangeAlt9(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static uint ReadUInt32Alt7(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static void ReverseRangeAlt10(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static ushort ReadUInt16Alt18(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static void ReverseRangeAlt11(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static ushort ReadUInt16Alt19(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt16(value, startIndex);
			}

			internal static void ReverseRangeAlt12(System.Array array, int index, int length)
			{
				System.Array.Reverse(array, index, length);
			}

			internal static uint ReadUInt32Alt8(byte[] value, int startIndex)
			{
				return System.BitConverter.ToUInt32(value, startIndex);
			}

			internal static System.Drawing.Size GetImageSize(object reader)
			{
				return ((ImageSizeReader)reader).imageSize;
			}

			internal static bool GetFileExists(object reader)
			{
				return ((ImageSizeReader)reader).exists;
			}

			internal static bool GetNeedsRetry(object reader)
			{
				return ((ImageSizeReader)reader).retry;
			}

			internal static void ResetImageState(object reader)
			{
				((ImageSizeReader)reader).sizes.Clear();
				((ImageSizeReader)reader).sizes.TrimExcess();
			}

			/// <summary>
			/// Clears the size, the retained size list and the retry flag before dispatching, so a
			/// reader reused for a second file never reports values left over from the first.
			/// Returns false for an unrecognized kind (0), because no switch case sets result.
			/// </summary>
			internal static bool GetSizeImpl(object reader, string fileName)
			{
				int kind;
				bool result = false;
				((ImageSizeReader)reader).imageSize = GetEmptySize();
				((ImageSizeReader)reader).sizes.Clear();
				((ImageSizeReader)reader).retry = false;
				kind = ((ImageSizeReader)reader).GetFileKind(fileName);
				int selector = kind;
				switch(selector)
				{
				case 1:
					result = ((ImageSizeReader)reader).GetBmpSize(fileName);
					break;
				case 2:
					result = ((ImageSizeReader)reader).GetJpegSize(fileName);
					break;
				// GIF is reported as a success with no size and with retry set, so callers read
				// Retry to learn that the size must be obtained by some other means. Size stays
				// Empty in this case.
				case 3:
					result = true;
					((ImageSizeReader)reader).retry = true;
					break;
				case 5:
					result = ((ImageSizeReader)reader).GetPngSize(fileName);
					break;
				case 4:
					result = ((ImageSizeReader)reader).GetTiffSize(fileName);
					break;
				// A plain WMF (kind 6) has no header field holding its size here, so success is
				// returned with Size left Empty. The check after the switch exempts kind 6 for
				// that reason.
				case 6:
					result = true;
					break;
				case 7:
					result = ((ImageSizeReader)reader).GetWmfSize(fileName);
					break;
				case 8:
					result = ((ImageSizeReader)reader).GetEmfSize(fileName);
					break;
				}

				// Every other format that claimed success but left imageSize Empty is turned into
				// a failure. This keeps a zero size from reaching callers as a valid result,
				// unless retry is set or the kind is 6.
				if (result && !((ImageSizeReader)reader).retry && kind != 6 && SizesEqual(((ImageSizeReader)reader).imageSize, GetEmptySizeDefault()))
				{
					result = false;
				}

				return result;
			}

			// ファイルの種類判定
			internal static int GetFileKindFromStream(object reader, string fileName)
			{
				int kind = 0;
				bool opened = true;
				byte[] header = new byte[4];
				// ファイル見出し4バイトチェックで大部分の画像形式判定
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						// A zero-length file returns 0 from inside the try block, and the finally
						// block still disposes the stream.
						if (GetStreamLength(stream) < 1L)
						{
							return 0;
						}

						// The read count is not checked, so a file of 1 to 3 bytes leaves the
						// remaining header bytes at zero. The comparisons below then run against
						// those zeros.
						ReadStream(stream, header, 0, 4);
					}
					finally
					{
						// FileClose
						if (stream != null)
						{
							DisposeStream(stream);
						}
					}
				}
				catch (System.IO.FileNotFoundException)
				{
					kind = 0;
					opened = false;
				}
				catch (System.ArgumentNullException)
				{
					kind = 0;
					opened = false;
				}
				catch (System.ArgumentOutOfRangeException)
				{
					kind = 0;
					opened = false;
				}

				if (!opened)
				{
					return kind;
				}

				// Bmp(aka.Windows Bitmap)ファイル形式の判定
				if (header[0] == 66 && header[1] == 77)
				{
					return 1;
				}

				// Jpeg(aka.JFIF JPEG)ファイル形式の判定
				if (header[0] == 255 && header[1] == 216)
				{
					return 2;
				}

				// Gif(aka.Graphics Interchange Format)ファイル形式の判定
				if (header[0] == 71 && header[1] == 73)
				{
					return 3;
				}

				// Tiff(aka.Tagged Image File Format)ファイル形式の判定
				if (header[0] == 73 && header[1] == 73 && header[2] == 42 && header[3] == 0)
				{
					return 4;
				}

				if (header[0] == 77 && header[1] == 77 && header[2] == 0 && header[3] == 42)
				{
					return 4;
				}

				// Png(aka.Portable Network Graphics)ファイル形式の判定
				if (header[0] == 137 && header[1] == 80 && header[2] == 78 && header[3] == 71)
				{
					return 5;
				}

				// WmfまたはEmf判定
				kind = ((ImageSizeReader)reader).GetVectFileType(fileName);
				if (kind == 1)
				{
					return 6;
				}
				else if (kind == 2)
				{
					return 7;
				}
				else if (kind == 3)
				{
					return 8;
				}

				return 0;
			}

			// 見出し6バイトチェックでWmf(Placeableの方も含む)判定
			// 見出し44バイトチェックでEmf判定
			internal static int GetVectorFileType(object reader, string fileName)
			{
				int kind = 0;
				int wmfKind;
				if ((wmfKind = ((ImageSizeReader)reader).IsWmfFile(fileName)) != 0)
				{
					// IsWmfFileCheck returns only 0, 1 or 2, so any nonzero value other than 1
					// means the placeable variant.
					kind = wmfKind == 1 ? 1 : 2;
					return kind;
				}
				else if (((ImageSizeReader)reader).IsEmfFile(fileName) != 0)
				{
					kind = 3;
					return kind;
				}

				return kind;
			}

			// Check Wmf file
			internal static int IsWmfFileCheck(object reader, string fileName)
			{
				int kind = 0;
				byte[] header = new byte[22];
				try
				{
					ushort fileType, headerSize, version;
					uint key, reserved;
					ushort handle;
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						// 見出し6バイトのチェック
						ReadStreamHeader(stream, header, 0, 6);
						fileType = ReadUInt16(header, 0);
						headerSize = ReadUInt16Second(header, 2);
						version = ReadUInt16Third(header, 4);
						// The header must match fileType 1, header size 9 and version 768 (0x0300)
						// together, or the placeable test runs next.
						if (fileType == 1 && headerSize == 9 && version == 768)
						{
							return 1;
						}

						// PlaceableなWMF見出し22バイトのチェック
						SeekStream(stream, 0L, System.IO.SeekOrigin.Begin);
						ReadStreamMagic(stream, header, 0, 22);
						key = ReadUInt32(header, 0);
						handle = ReadUInt16Offset4(header, 4);
						reserved = ReadUInt32Offset16(header, 16);
						// The literal equals WmfPlaceableKey. The handle at offset 4 and the
						// reserved dword at offset 16 must both be zero for a placeable match.
						if (key == 2596720087u && handle == 0 && reserved == 0u)
						{
							return 2;
						}
					}
					finally
					{
						// FileClose
						if (stream != null)
						{
							DisposeFileStream(stream);
						}
					}
				}
				catch (System.IO.FileNotFoundException)
				{
					kind = 0;
				}
				catch (System.ArgumentNullException)
				{
					kind = 0;
				}
				catch (System.ArgumentOutOfRangeException)
				{
					kind = 0;
				}

				return kind;
			}

			// Emf(aka.Windows EMF)ファイル形式の判定
			internal static int IsEmfFileCheck(object reader, string fileName)
			{
				int kind = 0;
				byte[] header = new byte[44];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						// A file shorter than 44 bytes leaves the tail of the buffer at zero, so
						// the signature at offset 40 cannot match and 0 is returned.
						ReadStreamHeader44(stream, header, 0, 44);
						uint recordType, signature;
						recordType = ReadUInt32Signature(header, 0);
						signature = ReadUInt32Offset40(header, 40);
						// The first dword must be record type 1 and the dword at offset 40 must
						// equal the fixed signature constant. Both are needed before the file
						// counts as EMF.
						if (recordType == 1u && signature == 1179469088u)
						{
							return 1;
						}
					}
					finally
					{
						// FileClose
						if (stream != null)
						{
							DisposeStreamB(stream);
						}
					}
				}
				catch (System.IO.FileNotFoundException)
				{
					kind = 0;
				}
				catch (System.ArgumentNullException)
				{
					kind = 0;
				}
				catch (System.ArgumentOutOfRangeException)
				{
					kind = 0;
				}

				return kind;
			}

			// Aldusヘッダのチェックサムの計算
			internal static ushort ComputeAldusChecksumImpl(object reader, byte[] WMF)
			{
				ushort check = 0;
				ushort words;
				int position = 0;
				for (int num = 0; num < 10; num++)
				{
					words = ReadUInt16Alt7(WMF, position);
					position += 2;
					check ^= words;
				}

				return check;
			}

			/// <summary>
			/// Reads the value of one 12-byte IFD entry. Type sits at bytes 2 to 3 and the value at
			/// bytes 8 to 11. For big-endian (Motorola) files, those bytes are reversed in place
			/// first, so the caller's array is modified. Any type other than SHORT (3) or LONG (4)
			/// returns 0.
			/// </summary>
			internal static int GetTiffSizeSubImpl(object reader, bool flgMOrder, byte[] array)
			{
				ushort Typ;
				uint value;
				int width = 0;
				if (flgMOrder)
				{
					// Reversing before BitConverter assumes a little-endian host. On such a host,
					// big-endian 00 03 becomes 03 00, which reads as 3.
					ReverseRangeAlt7(array, 2, 2); // Type
				}

				Typ = ReadUInt16Alt16(array, 2);
				ushort selector = Typ;
				switch(selector)
				{
				case 3: // Short Int
					if (flgMOrder)
					{
						// A SHORT value occupies only the first two bytes of the value field, so
						// only those two bytes are swapped.
						ReverseRangeAlt8(array, 8, 2); // Value
					}

					value = ReadUInt16Alt17(array, 8);
					width = (int)value;
					break;
				case 4: // Long Int
					if (flgMOrder)
					{
						ReverseRangeAlt9(array, 8, 4); // Value
					}

					value = ReadUInt32Alt7(array, 8);
					// A LONG above int.MaxValue wraps to a negative width in this cast.
					width = (int)value;
					break;
				}

				return width;
			}

			// 圧縮情報取得
			internal static bool GetTiffCompressionImpl(object reader, bool flgMOrder, byte[] array)
			{
				ushort Typ;
				uint value;
				int compression = 0;
				if (flgMOrder)
				{
					ReverseRangeAlt10(array, 2, 2); // Type
				}

				Typ = ReadUInt16Alt18(array, 2);
				bool ok;
				ushort selector = Typ;
				switch(selector)
				{
				case 3: // Short Int
					if (flgMOrder)
					{
						ReverseRangeAlt11(array, 8, 2); // Value
					}

					value = ReadUInt16Alt19(array, 8);
					compression = (int)value;
					break;
				case 4: // Long Int
					if (flgMOrder)
					{
						ReverseRangeAlt12(array, 8, 4); // Value
					}

					value = ReadUInt32Alt8(array, 8);
					compression = (int)value;
					break;
				}

				ok = false;
				int kind = compression;
				switch(kind)
				{
				case 1:
				case 2:
				case 3:
				case 4:
				case 5:
				case 6:
				case 7:
				case 32773:
					ok = true;
					break;
				}

				return ok;
			}
		}
	}
}
