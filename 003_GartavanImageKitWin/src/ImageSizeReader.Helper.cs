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
			internal static bool GetBmpSizeImpl(ImageSizeReader reader, string fileName)
			{
				byte[] header = new byte[26];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						if (stream.Read(header, 0, 26) < 26)
						{
							return false;
						}

						if (System.BitConverter.ToUInt32(header, 14) == 12u)
						{
							reader.imageSize = new System.Drawing.Size(System.BitConverter.ToUInt16(header, 18), System.Math.Abs(System.BitConverter.ToInt16(header, 20)));
						}
						else
						{
							reader.imageSize = new System.Drawing.Size(System.Math.Abs(System.BitConverter.ToInt32(header, 18)), System.Math.Abs(System.BitConverter.ToInt32(header, 22)));
						}

						return true;
					}
					finally
					{
						stream.Dispose();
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
			internal static bool GetJpegSizeImpl(ImageSizeReader reader, string fileName)
			{
				byte[] marker = new byte[2];
				byte[] frame = new byte[5];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						stream.Seek(2L, System.IO.SeekOrigin.Begin);
						while (stream.Read(marker, 0, 2) == 2)
						{
							if (marker[0] != 255)
							{
								return false;
							}

							// 0xFF fill bytes may precede a marker code.
							while (marker[1] == 255)
							{
								if (stream.Read(marker, 1, 1) < 1)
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

							if (stream.Read(marker, 0, 2) < 2)
							{
								return false;
							}

							if (System.BitConverter.IsLittleEndian)
							{
								System.Array.Reverse(marker);
							}

							int length = System.BitConverter.ToUInt16(marker, 0);
							if (code >= 192 && code <= 207 && code != 196 && code != 200 && code != 204)
							{
								if (stream.Read(frame, 0, 5) < 5)
								{
									return false;
								}

								if (System.BitConverter.IsLittleEndian)
								{
									System.Array.Reverse(frame, 1, 2); // Height
									System.Array.Reverse(frame, 3, 2); // Width
								}

								reader.imageSize = new System.Drawing.Size(System.BitConverter.ToUInt16(frame, 3), System.BitConverter.ToUInt16(frame, 1));
								return true;
							}

							// The length counts its own two bytes.
							stream.Seek(length - 2, System.IO.SeekOrigin.Current);
						}
					}
					finally
					{
						stream.Dispose();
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
			internal static bool GetWmfSizeImpl(ImageSizeReader reader, string fileName)
			{
				byte[] header = new byte[22];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						if (stream.Read(header, 0, 22) < 22)
						{
							return false;
						}

						if (System.BitConverter.ToUInt32(header, 0) != WmfPlaceableKey || System.BitConverter.ToUInt16(header, 20) != reader.ComputeAldusChecksum(header))
						{
							return false;
						}

						int width = System.Math.Abs(System.BitConverter.ToInt16(header, 10) - System.BitConverter.ToInt16(header, 6));
						int height = System.Math.Abs(System.BitConverter.ToInt16(header, 12) - System.BitConverter.ToInt16(header, 8));
						reader.imageSize = new System.Drawing.Size(width, height);
						return true;
					}
					finally
					{
						stream.Dispose();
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
			internal static bool GetEmfSizeImpl(ImageSizeReader reader, string fileName)
			{
				byte[] header = new byte[24];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						if (stream.Read(header, 0, 24) < 24 || System.BitConverter.ToUInt32(header, 0) != 1u)
						{
							return false;
						}

						int width = System.BitConverter.ToInt32(header, 16) - System.BitConverter.ToInt32(header, 8) + 1;
						int height = System.BitConverter.ToInt32(header, 20) - System.BitConverter.ToInt32(header, 12) + 1;
						if (width < 1 || height < 1)
						{
							return false;
						}

						reader.imageSize = new System.Drawing.Size(width, height);
						return true;
					}
					finally
					{
						stream.Dispose();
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
			internal static bool GetGifSizeImpl(ImageSizeReader reader, string fileName)
			{
				byte[] header = new byte[10];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						if (stream.Read(header, 0, 10) < 10)
						{
							return false;
						}

						if (System.Text.Encoding.Default.GetString(header, 0, 3) != "GIF")
						{
							return false;
						}

						reader.imageSize = new System.Drawing.Size(System.BitConverter.ToUInt16(header, 6), System.BitConverter.ToUInt16(header, 8));
						return true;
					}
					finally
					{
						stream.Dispose();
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
			internal static bool GetPngSizeImpl(ImageSizeReader reader, string fileName)
			{
				byte[] header = new byte[24];
				try
				{
					System.IO.FileStream stream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					try
					{
						if (stream.Read(header, 0, 24) < 24)
						{
							return false;
						}

						if (System.Text.Encoding.Default.GetString(header, 12, 4) != "IHDR")
						{
							return false;
						}

						if (System.BitConverter.IsLittleEndian)
						{
							System.Array.Reverse(header, 16, 4); // Width
							System.Array.Reverse(header, 20, 4); // Height
						}

						reader.imageSize = new System.Drawing.Size(System.BitConverter.ToInt32(header, 16), System.BitConverter.ToInt32(header, 20));
						return true;
					}
					finally
					{
						stream.Dispose();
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
			internal static bool GetTiffSizeImpl(ImageSizeReader reader, string fileName)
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
						if (stream.Read(header, 0, 8) < 8)
						{
							return false;
						}

						bool flgMOrder = header[0] == 77;
						if (flgMOrder)
						{
							System.Array.Reverse(header, 4, 4);
						}

						long offset = System.BitConverter.ToUInt32(header, 4);
						while (offset != 0L)
						{
							stream.Seek(offset, System.IO.SeekOrigin.Begin);
							if (stream.Read(count, 0, 2) < 2)
							{
								return false;
							}

							if (flgMOrder)
							{
								System.Array.Reverse(count, 0, 2);
							}

							int entries = System.BitConverter.ToUInt16(count, 0);
							int width = 0, height = 0;
							ImageInfo info = new ImageInfo();
							info.IsLoad = true;
							for (int i = 0; i < entries; i++)
							{
								if (stream.Read(entry, 0, 12) < 12)
								{
									return false;
								}

								if (flgMOrder)
								{
									System.Array.Reverse(entry, 0, 2); // Tag
								}

								switch (System.BitConverter.ToUInt16(entry, 0))
								{
								case 256: // ImageWidth
									width = reader.GetTiffSizeSub(flgMOrder, entry);
									break;
								case 257: // ImageLength
									height = reader.GetTiffSizeSub(flgMOrder, entry);
									break;
								case 259: // Compression
									info.IsLoad = reader.GetTiffCompression(flgMOrder, entry);
									break;
								}
							}

							info.Size = new System.Drawing.Size(width, height);
							reader.sizes.Add(info);
							if (stream.Read(next, 0, 4) < 4)
							{
								return false;
							}

							if (flgMOrder)
							{
								System.Array.Reverse(next);
							}

							offset = System.BitConverter.ToUInt32(next, 0);
						}

						if (reader.sizes.Count < 1)
						{
							return false;
						}

						reader.imageSize = reader.sizes[0].Size;
						return true;
					}
					finally
					{
						stream.Dispose();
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
