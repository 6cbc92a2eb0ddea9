/*
 * Detects an image file's format from its leading bytes and records its pixel size on the reader
 * instance. GetSize is the entry point: GetSizeImpl resets the reader's state, then
 * GetFileKindFromStream matches four-byte raster signatures. If none match, it falls back to the
 * WMF checks (6 and 22 bytes) and then the EMF check (44 bytes). The detected kind selects a
 * per-format reader that writes imageSize. The private instance methods forward to static Helper
 * methods that take the reader as an argument, which is how Helper reaches the reader's private
 * fields.
 */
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
		/// <summary>
		/// Compared with the little-endian uint32 at offset 0 of the 22-byte header when testing
		/// for a placeable WMF.
		/// </summary>
		private const uint WmfPlaceableKey = 2596720087u;

		/// <summary>
		/// Stays Empty unless a format reader sets it; GetSizeImpl treats Empty as failure except
		/// for GIF (retry) and plain WMF.
		/// </summary>
		private System.Drawing.Size imageSize;
		private bool exists;
		/// <summary>
		/// Set only by GetSizeImpl for GIF files, meaning success was reported without a size being
		/// read.
		/// </summary>
		private bool retry;
		internal System.Drawing.Size Size
		{
			get
			{
				return this.imageSize;
			}
		}
		internal bool Exists
		{
			get
			{
				return this.exists;
			}
		}
		internal bool Retry
		{
			get
			{
				return this.retry;
			}
		}

		internal struct ImageInfo
		{
			internal bool IsLoad;
			internal System.Drawing.Size Size;
		}

		/// <summary>
		/// Cleared at the start of every GetSize call and by ResetImageState.
		/// </summary>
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

		/// <summary>
		/// True when the format was recognised and its reader produced a non-empty size, or for GIF
		/// and plain WMF, which succeed without one; false for unknown, empty or missing files.
		/// </summary>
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

		/// <summary>
		/// True only for compression codes 1 to 7 and 32773; an entry of any other field type
		/// leaves the code at 0 and gives false.
		/// </summary>
		private bool GetTiffCompression(bool flgMOrder, byte[] array)
		{
			return Helper.GetTiffCompressionImpl(this, flgMOrder, array);
		}

		internal partial class Helper
		{
			public Helper()
			{
			}

			internal static void ResetImageState(ImageSizeReader reader)
			{
				reader.sizes.Clear();
				// TrimExcess after Clear also releases the list's spare capacity, not just its
				// items.
				reader.sizes.TrimExcess();
			}

			internal static bool GetSizeImpl(ImageSizeReader reader, string fileName)
			{
				int kind;
				bool result = false;
				// All results are reset before detection so a failed call never reports the
				// previous file's size or retry flag.
				reader.imageSize = System.Drawing.Size.Empty;
				reader.sizes.Clear();
				reader.retry = false;
				kind = reader.GetFileKind(fileName);
				switch (kind)
				{
				case FileKindBmp:
					result = reader.GetBmpSize(fileName);
					break;
				case FileKindJpeg:
					result = reader.GetJpegSize(fileName);
					break;
				case FileKindGif:
					// GIF leaves imageSize Empty; setting retry is what stops the empty-size check
					// below from turning this true into false.
					result = true;
					reader.retry = true;
					break;
				case FileKindPng:
					result = reader.GetPngSize(fileName);
					break;
				case FileKindTiff:
					result = reader.GetTiffSize(fileName);
					break;
				case FileKindWmf:
					// Plain WMF is reported as success without reading any size, and the kind test
					// below exempts it.
					result = true;
					break;
				case FileKindPlaceableWmf:
					result = reader.GetWmfSize(fileName);
					break;
				case FileKindEmf:
					result = reader.GetEmfSize(fileName);
					break;
				}

				// Example: a PNG reader that returns true but leaves imageSize at Empty ends here
				// as false.
				if (result && !reader.retry && kind != FileKindWmf && reader.imageSize == System.Drawing.Size.Empty)
				{
					result = false;
				}

				return result;
			}

			// ファイルの種類判定
			internal static int GetFileKindFromStream(ImageSizeReader reader, string fileName)
			{
				int kind = 0;
				// Cleared only by the catch blocks, so a caught open failure returns 0 before any
				// header byte is examined.
				bool opened = true;
				byte[] header = new byte[4];
				// ファイル見出し4バイトチェックで大部分の画像形式判定
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						// A zero-length file returns 0 at once; the finally block still disposes
						// the stream.
						if (stream.Length < 1L)
						{
							return 0;
						}

						// The byte count from Read is not checked, so in a one- to three-byte file
						// the unread header bytes stay zero.
						stream.Read(header, 0, 4);
					}
					finally
					{
						// FileClose
						if (stream != null)
						{
							stream.Dispose();
						}
					}
				}
				catch (System.IO.FileNotFoundException)
				{
					// Only these three exception types give 0; others, such as access or directory
					// errors, propagate out of GetSize.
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
					return FileKindBmp;
				}

				// Jpeg(aka.JFIF JPEG)ファイル形式の判定
				if (header[0] == 255 && header[1] == 216)
				{
					return FileKindJpeg;
				}

				// Gif(aka.Graphics Interchange Format)ファイル形式の判定
				if (header[0] == 71 && header[1] == 73)
				{
					return FileKindGif;
				}

				// Tiff(aka.Tagged Image File Format)ファイル形式の判定
				if (header[0] == 73 && header[1] == 73 && header[2] == 42 && header[3] == 0)
				{
					return FileKindTiff;
				}

				// The second TIFF form has bytes 2 and 3 swapped relative to the first, one for
				// each TIFF byte-order marker.
				if (header[0] == 77 && header[1] == 77 && header[2] == 0 && header[3] == 42)
				{
					return FileKindTiff;
				}

				// Png(aka.Portable Network Graphics)ファイル形式の判定
				if (header[0] == 137 && header[1] == 80 && header[2] == 78 && header[3] == 71)
				{
					return FileKindPng;
				}

				// WmfまたはEmf判定
				kind = reader.GetVectFileType(fileName);
				if (kind == 1)
				{
					return FileKindWmf;
				}
				else if (kind == 2)
				{
					return FileKindPlaceableWmf;
				}
				else if (kind == 3)
				{
					return FileKindEmf;
				}

				return 0;
			}

			// 見出し6バイトチェックでWmf(Placeableの方も含む)判定
			// 見出し44バイトチェックでEmf判定
			internal static int GetVectorFileType(ImageSizeReader reader, string fileName)
			{
				int kind = 0;
				int wmfKind;
				// WMF is tried before EMF; IsWmfFileCheck returns 1 for a plain header and 2 for a
				// placeable one.
				if ((wmfKind = reader.IsWmfFile(fileName)) != 0)
				{
					kind = wmfKind == 1 ? 1 : 2;
					return kind;
				}
				else if (reader.IsEmfFile(fileName) != 0)
				{
					kind = 3;
					return kind;
				}

				return kind;
			}

			// Check Wmf file
			internal static int IsWmfFileCheck(ImageSizeReader reader, string fileName)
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
						stream.Read(header, 0, 6);
						// BitConverter uses the machine's byte order, which is little-endian on
						// Windows and so matches these little-endian fields.
						fileType = System.BitConverter.ToUInt16(header, 0);
						headerSize = System.BitConverter.ToUInt16(header, 2);
						version = System.BitConverter.ToUInt16(header, 4);
						// All three fields must equal these exact values for a plain WMF match.
						if (fileType == 1 && headerSize == 9 && version == 768)
						{
							return 1;
						}

						// PlaceableなWMF見出し22バイトのチェック
						stream.Seek(0L, System.IO.SeekOrigin.Begin);
						// The file is rewound and the same buffer is reused for a 22-byte read,
						// replacing the first six bytes.
						stream.Read(header, 0, 22);
						key = System.BitConverter.ToUInt32(header, 0);
						handle = System.BitConverter.ToUInt16(header, 4);
						reserved = System.BitConverter.ToUInt32(header, 16);
						// The handle at offset 4 and the reserved dword at offset 16 must both be
						// zero for a placeable match.
						if (key == WmfPlaceableKey && handle == 0 && reserved == 0u)
						{
							return 2;
						}
					}
					finally
					{
						// FileClose
						if (stream != null)
						{
							stream.Dispose();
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

				// A return from inside the try still disposes the stream through finally; caught
				// exceptions leave kind at 0.
				return kind;
			}

			// Emf(aka.Windows EMF)ファイル形式の判定
			internal static int IsEmfFileCheck(ImageSizeReader reader, string fileName)
			{
				int kind = 0;
				byte[] header = new byte[44];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						// The record type at offset 0 and the dword at offset 40 must both match
						// for an EMF result.
						stream.Read(header, 0, 44);
						uint recordType, signature;
						recordType = System.BitConverter.ToUInt32(header, 0);
						signature = System.BitConverter.ToUInt32(header, 40);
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
							stream.Dispose();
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
			internal static ushort ComputeAldusChecksumImpl(ImageSizeReader reader, byte[] WMF)
			{
				// XORs the first ten 16-bit words (20 bytes) of WMF, so the array needs at least
				// 20 bytes or ToUInt16 throws. Example: words 0x0001, 0x0003 and eight zeros give
				// 0x0002.
				ushort check = 0;
				ushort words;
				int position = 0;
				for (int i = 0; i < 10; i++)
				{
					words = System.BitConverter.ToUInt16(WMF, position);
					position += 2;
					check ^= words;
				}

				return check;
			}

			/// <summary>
			/// Reads one IFD entry with the field type at offset 2 and the value at offset 8. For
			/// Motorola order the bytes are reversed in place, so the caller's array is changed.
			/// Example: big-endian short bytes 01 00 become 00 01, which read as 256. Field types
			/// other than 3 and 4 return 0.
			/// </summary>
			internal static int GetTiffSizeSubImpl(ImageSizeReader reader, bool flgMOrder, byte[] array)
			{
				ushort Typ;
				uint value;
				int width = 0;
				if (flgMOrder)
				{
					System.Array.Reverse(array, 2, 2); // Type
				}

				Typ = System.BitConverter.ToUInt16(array, 2);
				switch (Typ)
				{
				case 3: // Short Int
					if (flgMOrder)
					{
						System.Array.Reverse(array, 8, 2); // Value
					}

					value = System.BitConverter.ToUInt16(array, 8);
					width = (int)value;
					break;
				case 4: // Long Int
					if (flgMOrder)
					{
						System.Array.Reverse(array, 8, 4); // Value
					}

					value = System.BitConverter.ToUInt32(array, 8);
					width = (int)value;
					break;
				}

				return width;
			}

			// 圧縮情報取得
			internal static bool GetTiffCompressionImpl(ImageSizeReader reader, bool flgMOrder, byte[] array)
			{
				ushort Typ;
				uint value;
				int compression = 0;
				if (flgMOrder)
				{
					System.Array.Reverse(array, 2, 2); // Type
				}

				// The type and value are decoded exactly as in GetTiffSizeSubImpl, including the
				// in-place byte reversal.
				Typ = System.BitConverter.ToUInt16(array, 2);
				bool ok;
				switch (Typ)
				{
				case 3: // Short Int
					if (flgMOrder)
					{
						System.Array.Reverse(array, 8, 2); // Value
					}

					value = System.BitConverter.ToUInt16(array, 8);
					compression = (int)value;
					break;
				case 4: // Long Int
					if (flgMOrder)
					{
						System.Array.Reverse(array, 8, 4); // Value
					}

					value = System.BitConverter.ToUInt32(array, 8);
					compression = (int)value;
					break;
				}

				ok = false;
				switch (compression)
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
