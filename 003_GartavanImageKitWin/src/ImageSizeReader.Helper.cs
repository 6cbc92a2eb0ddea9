[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("GartavanImageKitWin.Tests")]

namespace Gartavan.ImageKit.Win
{
	internal sealed partial class ImageSizeReader
	{
		internal partial class Helper
		{
			// Bmp: a 14-byte file header, then the DIB header whose size sits at offset 14. The
			// 12-byte core header holds 16-bit width and height, the larger headers 32-bit ones.
			// A negative height marks a top-down bitmap, so the absolute value is taken.
			internal static bool GetBmpSizeImpl(object reader, string fileName)
			{
				byte[] header = new byte[26];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						if (ReadStreamTiff(stream, header, 0, 26) < 26)
						{
							return false;
						}

						if (ReadUInt32Alt(header, 14) == 12u)
						{
							((ImageSizeReader)reader).imageSize = new System.Drawing.Size(ReadUInt16Alt(header, 18), AbsoluteValue(ReadInt16(header, 20)));
						}
						else
						{
							((ImageSizeReader)reader).imageSize = new System.Drawing.Size(AbsoluteValue(ReadInt32(header, 18)), AbsoluteValue(ReadInt32Alt(header, 22)));
						}

						return true;
					}
					finally
					{
						DisposeStreamC(stream);
					}
				}
				catch (System.IO.FileNotFoundException)
				{
				}
				catch (System.ArgumentNullException)
				{
				}
				catch (System.ArgumentOutOfRangeException)
				{
				}

				return false;
			}

			// Jpeg: walks the marker segments after SOI until a start-of-frame marker (SOF0 to
			// SOF15 except DHT C4, JPG C8 and DAC CC), whose data holds precision, height and
			// width, all big-endian. Reaching SOS or EOI first means no frame header: false.
			internal static bool GetJpegSizeImpl(object reader, string fileName)
			{
				byte[] marker = new byte[2];
				byte[] frame = new byte[5];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						SeekStreamAlt(stream, 2L, System.IO.SeekOrigin.Begin);
						while (ReadStreamGif(stream, marker, 0, 2) == 2)
						{
							if (marker[0] != 255)
							{
								return false;
							}

							// 0xFF fill bytes may precede a marker code.
							while (marker[1] == 255)
							{
								if (ReadStreamAlt(stream, marker, 1, 1) < 1)
								{
									return false;
								}
							}

							int code = marker[1];
							// Markers without a length field: TEM and RST0 to RST7.
							if (code == 1 || (code >= 208 && code <= 215))
							{
								continue;
							}

							if (code == 217 || code == 218)
							{
								return false;
							}

							if (ReadStreamAlt2(stream, marker, 0, 2) < 2)
							{
								return false;
							}

							if (IsLittleEndianHost())
							{
								ReverseArray(marker);
							}

							int length = ReadUInt16Alt2(marker, 0);
							if (code >= 192 && code <= 207 && code != 196 && code != 200 && code != 204)
							{
								if (ReadStreamAlt3(stream, frame, 0, 5) < 5)
								{
									return false;
								}

								if (IsLittleEndianAlt())
								{
									ReverseRange(frame, 1, 2); // Height
									ReverseRangeAlt(frame, 3, 2); // Width
								}

								((ImageSizeReader)reader).imageSize = new System.Drawing.Size(ReadUInt16Alt3(frame, 3), ReadUInt16Alt4(frame, 1));
								return true;
							}

							// The length counts its own two bytes.
							SeekStreamAlt2(stream, length - 2, System.IO.SeekOrigin.Current);
						}
					}
					finally
					{
						DisposeStreamD(stream);
					}
				}
				catch (System.IO.FileNotFoundException)
				{
				}
				catch (System.ArgumentNullException)
				{
				}
				catch (System.ArgumentOutOfRangeException)
				{
				}

				return false;
			}

			// Placeable Wmf: the 22-byte Aldus header holds the key, the bounding box (left, top,
			// right, bottom as signed 16-bit values at offsets 6 to 12) and at offset 20 the
			// checksum of the 10 words before it. The size is the bounding box in the header's
			// logical units.
			internal static bool GetWmfSizeImpl(object reader, string fileName)
			{
				byte[] header = new byte[22];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						if (ReadStreamAlt5(stream, header, 0, 22) < 22)
						{
							return false;
						}

						if (ReadUInt32Alt2(header, 0) != WmfPlaceableKey || ReadUInt16Alt8(header, 20) != ((ImageSizeReader)reader).ComputeAldusChecksum(header))
						{
							return false;
						}

						int width = AbsoluteValueAlt(ReadInt16Alt(header, 10) - ReadInt16Alt2(header, 6));
						int height = AbsoluteValueAlt2(ReadInt16Alt3(header, 12) - ReadInt16Alt4(header, 8));
						((ImageSizeReader)reader).imageSize = new System.Drawing.Size(width, height);
						return true;
					}
					finally
					{
						DisposeStreamE(stream);
					}
				}
				catch (System.IO.FileNotFoundException)
				{
				}
				catch (System.ArgumentNullException)
				{
				}
				catch (System.ArgumentOutOfRangeException)
				{
				}

				return false;
			}

			// Emf: the header record (type 1) holds at offset 8 the inclusive-inclusive bounds
			// (left, top, right, bottom as 32-bit values) in device units.
			internal static bool GetEmfSizeImpl(object reader, string fileName)
			{
				byte[] header = new byte[24];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						if (ReadStreamAlt6(stream, header, 0, 24) < 24 || ReadUInt32Alt3(header, 0) != 1u)
						{
							return false;
						}

						int width = ReadInt32Alt2(header, 16) - ReadInt32Alt3(header, 8) + 1;
						int height = ReadInt32Alt2(header, 20) - ReadInt32Alt3(header, 12) + 1;
						if (width < 1 || height < 1)
						{
							return false;
						}

						((ImageSizeReader)reader).imageSize = new System.Drawing.Size(width, height);
						return true;
					}
					finally
					{
						DisposeStreamF(stream);
					}
				}
				catch (System.IO.FileNotFoundException)
				{
				}
				catch (System.ArgumentNullException)
				{
				}
				catch (System.ArgumentOutOfRangeException)
				{
				}

				return false;
			}

			// Gif: "GIF87a" or "GIF89a", then the logical screen width and height as
			// little-endian 16-bit values at offsets 6 and 8.
			internal static bool GetGifSizeImpl(object reader, string fileName)
			{
				byte[] header = new byte[10];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						if (ReadStreamAlt7(stream, header, 0, 10) < 10)
						{
							return false;
						}

						if (StringsDifferAlt2(GetEncodedStringAlt2(GetDefaultEncodingAlt2(), header, 0, 3), "GIF"))
						{
							return false;
						}

						((ImageSizeReader)reader).imageSize = new System.Drawing.Size(ReadUInt16Alt11(header, 6), ReadUInt16Alt12(header, 8));
						return true;
					}
					finally
					{
						DisposeStreamG(stream);
					}
				}
				catch (System.IO.FileNotFoundException)
				{
				}
				catch (System.ArgumentNullException)
				{
				}
				catch (System.ArgumentOutOfRangeException)
				{
				}

				return false;
			}

			// Png: the 8-byte signature is followed by the IHDR chunk (length, "IHDR"), whose data
			// starts with width and height as big-endian 32-bit values at offsets 16 and 20.
			internal static bool GetPngSizeImpl(object reader, string fileName)
			{
				byte[] header = new byte[24];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						if (ReadStreamAlt8(stream, header, 0, 24) < 24)
						{
							return false;
						}

						if (StringsDifferAlt5(GetEncodedStringAlt4(GetDefaultEncodingAlt4(), header, 12, 4), "IHDR"))
						{
							return false;
						}

						if (IsLittleEndianAlt5())
						{
							ReverseRangeAlt2(header, 16, 4); // Width
							ReverseRangeAlt3(header, 20, 4); // Height
						}

						((ImageSizeReader)reader).imageSize = new System.Drawing.Size(ReadInt32Alt(header, 16), ReadInt32(header, 20));
						return true;
					}
					finally
					{
						DisposeStreamH(stream);
					}
				}
				catch (System.IO.FileNotFoundException)
				{
				}
				catch (System.ArgumentNullException)
				{
				}
				catch (System.ArgumentOutOfRangeException)
				{
				}

				return false;
			}

			// Tiff: "II" (Intel) or "MM" (Motorola) byte order, then the offset of the first IFD.
			// Every IFD (page) adds one entry to Sizes: width (tag 256), height (tag 257) and
			// whether its compression (tag 259, none when absent) can be loaded. Size is the size
			// of the first page.
			internal static bool GetTiffSizeImpl(object reader, string fileName)
			{
				byte[] header = new byte[8];
				byte[] count = new byte[2];
				byte[] entry = new byte[12];
				byte[] next = new byte[4];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						if (ReadStreamAlt10(stream, header, 0, 8) < 8)
						{
							return false;
						}

						bool flgMOrder = header[0] == 77;
						if (flgMOrder)
						{
							ReverseRangeAlt4(header, 4, 4);
						}

						long offset = ReadUInt32Alt4(header, 4);
						while (offset != 0L)
						{
							SeekStreamAlt3(stream, offset, System.IO.SeekOrigin.Begin);
							if (ReadStreamAlt11(stream, count, 0, 2) < 2)
							{
								return false;
							}

							if (flgMOrder)
							{
								ReverseRangeAlt5(count, 0, 2);
							}

							int entries = ReadUInt16Alt14(count, 0);
							int width = 0, height = 0;
							ImageInfo info = new ImageInfo();
							info.IsLoad = true;
							for (int i = 0; i < entries; i++)
							{
								if (ReadStreamAlt12(stream, entry, 0, 12) < 12)
								{
									return false;
								}

								if (flgMOrder)
								{
									ReverseRangeAlt6(entry, 0, 2); // Tag
								}

								switch (ReadUInt16Alt15(entry, 0))
								{
								case 256: // ImageWidth
									width = ((ImageSizeReader)reader).GetTiffSizeSub(flgMOrder, entry);
									break;
								case 257: // ImageLength
									height = ((ImageSizeReader)reader).GetTiffSizeSub(flgMOrder, entry);
									break;
								case 259: // Compression
									info.IsLoad = ((ImageSizeReader)reader).GetTiffCompression(flgMOrder, entry);
									break;
								}
							}

							info.Size = new System.Drawing.Size(width, height);
							((ImageSizeReader)reader).sizes.Add(info);
							if (ReadStreamAlt13(stream, next, 0, 4) < 4)
							{
								return false;
							}

							if (flgMOrder)
							{
								ReverseArray(next);
							}

							offset = ReadUInt32Alt5(next, 0);
						}

						if (((ImageSizeReader)reader).sizes.Count < 1)
						{
							return false;
						}

						((ImageSizeReader)reader).imageSize = ((ImageSizeReader)reader).sizes[0].Size;
						return true;
					}
					finally
					{
						DisposeStreamI(stream);
					}
				}
				catch (System.IO.FileNotFoundException)
				{
				}
				catch (System.ArgumentNullException)
				{
				}
				catch (System.ArgumentOutOfRangeException)
				{
				}

				return false;
			}
		}
	}
}
