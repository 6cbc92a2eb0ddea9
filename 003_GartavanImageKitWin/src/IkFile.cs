using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;

using BitMiracle.LibTiff.Classic;

namespace Gartavan.ImageKit
{
    /// <summary>
    /// Loads pages of a TIFF file and saves images as TIFF pages. System.Drawing decodes the
    /// pixels. LibTiff reads the page count, bit count and resolution and writes the pages,
    /// because System.Drawing reports a 1-bit page as 24-bit and writes neither 1-bit nor
    /// multi-page TIFFs.
    /// </summary>
    public class IkFile
    {
        /// <summary>
        /// The file that the next load reads or the next save writes.
        /// </summary>
        public string FileName { get; set; }

        /// <summary>
        /// When True, a save adds a page at the end of FileName instead of replacing the file.
        /// </summary>
        public bool TiffAppend { get; set; }

        /// <summary>
        /// The zero-based page that the next load reads.
        /// </summary>
        public int LoadPage { get; set; }

        // The header of page LoadPage as the last load or GetImageFileType read it. They stay when
        // FileName changes, so a loaded page's bit count can choose how it is saved elsewhere.
        public int FileMaxPage { get; private set; }
        public int FileWidth { get; private set; }
        public int FileHeight { get; private set; }
        /// <summary>
        /// 0 when the file gives no resolution.
        /// </summary>
        public int FileXdpi { get; private set; }
        public int FileYdpi { get; private set; }
        public int FileBitCount { get; private set; }

        public IkPdf Pdf { get; } = new IkPdf();

        /// <summary>
        /// The last page decoded. System.Drawing reads from imageStream for as long as the image
        /// lives, so the stream is kept with it.
        /// </summary>
        internal Image Image;
        private MemoryStream imageStream;

        /// <summary>
        /// Reads the page count and the header of page LoadPage. LF_NORMAL also decodes that page,
        /// with the file's resolution (96 dpi when it has none), and returns it. LF_PAGE_BY_PAGE returns Nothing. Returns
        /// Nothing when FileName is not a TIFF that has page LoadPage.
        /// </summary>
        public Image LoadImageFromFile(LoadFileType type)
        {
            byte[] data = System.IO.File.ReadAllBytes(FileName);
            if (!ReadHeader(data) || type == LoadFileType.LF_PAGE_BY_PAGE)
            {
                return null;
            }
            MemoryStream stream = new MemoryStream(data);
            Image image = Image.FromStream(stream);
            image.SelectActiveFrame(FrameDimension.Page, LoadPage);
            // A page without resolution is read at 96 dpi, as Windows reads it.
            ((Bitmap)image).SetResolution(FileXdpi > 0 ? FileXdpi : 96, FileYdpi > 0 ? FileYdpi : 96);
            Image?.Dispose();
            Image = image;
            imageStream = stream;
            return image;
        }

        /// <summary>
        /// Reads FileName's header as a load does, without decoding. False when it is not a TIFF
        /// that has page LoadPage.
        /// </summary>
        public bool GetImageFileType()
        {
            return ReadHeader(System.IO.File.ReadAllBytes(FileName));
        }

        /// <summary>
        /// Writes image as one TIFF page at the image's resolution: a new file, or the last page
        /// of FileName when TiffAppend is True. False when the file cannot be written.
        /// </summary>
        public bool SaveImageToFile(SaveFileType type, Image image)
        {
            try
            {
                Bitmap bitmap = (Bitmap)image;
                int width = bitmap.Width;
                int height = bitmap.Height;
                bool mono = type == SaveFileType.SF_TIFF_MONO_G4;
                using (Tiff tiff = Tiff.Open(FileName, TiffAppend ? "a" : "w"))
                {
                    if (tiff == null)
                    {
                        return false;
                    }
                    tiff.SetField(TiffTag.IMAGEWIDTH, width);
                    tiff.SetField(TiffTag.IMAGELENGTH, height);
                    tiff.SetField(TiffTag.BITSPERSAMPLE, mono ? 1 : 8);
                    tiff.SetField(TiffTag.SAMPLESPERPIXEL, mono ? 1 : 3);
                    tiff.SetField(TiffTag.PHOTOMETRIC, mono ? Photometric.MINISWHITE : Photometric.RGB);
                    tiff.SetField(TiffTag.COMPRESSION, mono ? Compression.CCITTFAX4 : Compression.LZW);
                    tiff.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG);
                    tiff.SetField(TiffTag.ROWSPERSTRIP, tiff.DefaultStripSize(0));
                    tiff.SetField(TiffTag.XRESOLUTION, image.HorizontalResolution);
                    tiff.SetField(TiffTag.YRESOLUTION, image.VerticalResolution);
                    tiff.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH);

                    byte[] argb = new byte[width * 4];
                    byte[] row = new byte[mono ? (width + 7) / 8 : width * 3];
                    BitmapData bits = bitmap.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
                    try
                    {
                        for (int y = 0; y < height; y++)
                        {
                            Marshal.Copy(bits.Scan0 + y * bits.Stride, argb, 0, argb.Length);
                            if (mono)
                            {
                                Array.Clear(row, 0, row.Length);
                            }
                            for (int x = 0; x < width; x++)
                            {
                                byte b = argb[x * 4];
                                byte g = argb[x * 4 + 1];
                                byte r = argb[x * 4 + 2];
                                if (!mono)
                                {
                                    row[x * 3] = r;
                                    row[x * 3 + 1] = g;
                                    row[x * 3 + 2] = b;
                                }
                                else if (r * 299 + g * 587 + b * 114 < 128000)
                                {
                                    // MINISWHITE: a set bit is black.
                                    row[x >> 3] |= (byte)(0x80 >> (x & 7));
                                }
                            }
                            if (!tiff.WriteScanline(row, y))
                            {
                                return false;
                            }
                        }
                    }
                    finally
                    {
                        bitmap.UnlockBits(bits);
                    }
                    return tiff.WriteDirectory();
                }
            }
            catch (Exception)
            {
                return false;
            }
        }

        private bool ReadHeader(byte[] data)
        {
            using (Tiff tiff = Tiff.ClientOpen(FileName, "r", new MemoryStream(data), new TiffStream()))
            {
                if (tiff == null || !tiff.SetDirectory((short)LoadPage))
                {
                    return false;
                }
                FileMaxPage = tiff.NumberOfDirectories();
                FileWidth = tiff.GetField(TiffTag.IMAGEWIDTH)[0].ToInt();
                FileHeight = tiff.GetField(TiffTag.IMAGELENGTH)[0].ToInt();
                FileBitCount = tiff.GetFieldDefaulted(TiffTag.BITSPERSAMPLE)[0].ToInt() * tiff.GetFieldDefaulted(TiffTag.SAMPLESPERPIXEL)[0].ToInt();
                ResUnit unit = (ResUnit)tiff.GetFieldDefaulted(TiffTag.RESOLUTIONUNIT)[0].ToInt();
                FileXdpi = Dpi(tiff.GetField(TiffTag.XRESOLUTION), unit);
                FileYdpi = Dpi(tiff.GetField(TiffTag.YRESOLUTION), unit);
                return true;
            }
        }

        private static int Dpi(FieldValue[] resolution, ResUnit unit)
        {
            if (resolution == null || unit == ResUnit.NONE)
            {
                return 0;
            }
            float value = resolution[0].ToFloat();
            return (int)Math.Round(unit == ResUnit.CENTIMETER ? value * 2.54f : value);
        }
    }
}
