// Stand-in for the ImageKit9 ActiveX control (AxImageKit9Lib.AxImageKit): its File object. Reads a
// page of a TIFF (or another image file) into the control and writes the held image to a TIFF,
// appending a page on request; TIFF work is done with LibTiff.NET.
namespace AxImageKit9Lib
{
    using System;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.IO;
    using BitMiracle.LibTiff.Classic;
    using ImageKit9Lib;

    public class AxImageKitFile
    {
        readonly AxImageKit owner;
        internal AxImageKitFile(AxImageKit owner) { this.owner = owner; }

        public string FileName { get; set; } = "";
        /// <summary>Page (from 0) that LoadFile and GetImageFileType read.</summary>
        public int LoadPage { get; set; }
        /// <summary>SaveFile adds a page to an existing TIFF instead of replacing it.</summary>
        public bool TiffAppend { get; set; }
        public int FileMaxPage { get; private set; }
        public short FileBitCount { get; private set; }

        /// <summary>Reads the page count and the bit depth of page LoadPage of FileName.</summary>
        public bool GetImageFileType() => Read(false);

        /// <summary>Loads page LoadPage of FileName into the control (the image held before is released).</summary>
        public bool LoadFile(LoadFileConstants LoadType = LoadFileConstants.ikLoad) => Read(true);

        bool Read(bool load)
        {
            try
            {
                using (FileStream fs = new FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.Read))
                {
                    Tiff tif = Tiff.ClientOpen(FileName, "r", fs, new TiffStream());
                    if (tif == null)
                    {
                        fs.Position = 0;
                        using (Image src = Image.FromStream(fs))
                        {
                            FileMaxPage = 1;
                            FileBitCount = (short)Image.GetPixelFormatSize(src.PixelFormat);
                            if (!load) return Done(true);
                            Bitmap bmp = new Bitmap(src.Width, src.Height, PixelFormat.Format32bppArgb);
                            using (Graphics g = Graphics.FromImage(bmp)) g.DrawImage(src, 0, 0, src.Width, src.Height);
                            owner.ImageHandle = AxImageKit.AddImage(new AxImageKit.Img { Bmp = bmp, Bits = FileBitCount, XDpi = src.HorizontalResolution, YDpi = src.VerticalResolution });
                            return Done(true);
                        }
                    }
                    using (tif)
                    {
                        FileMaxPage = tif.NumberOfDirectories();
                        if (LoadPage < 0 || LoadPage >= FileMaxPage || !tif.SetDirectory((short)LoadPage)) return Done(false);
                        FileBitCount = (short)(tif.GetFieldDefaulted(TiffTag.BITSPERSAMPLE)[0].ToInt() * tif.GetFieldDefaulted(TiffTag.SAMPLESPERPIXEL)[0].ToInt());
                        if (!load) return Done(true);
                        int w = tif.GetField(TiffTag.IMAGEWIDTH)[0].ToInt(), h = tif.GetField(TiffTag.IMAGELENGTH)[0].ToInt();
                        int[] px = new int[w * h];
                        if (!tif.ReadRGBAImageOriented(w, h, px, Orientation.TOPLEFT)) return Done(false);
                        for (int i = 0; i < px.Length; i++)   // LibTiff's ABGR to GDI's ARGB, opaque
                            px[i] = unchecked((int)0xFF000000) | (px[i] & 0xFF) << 16 | (px[i] & 0xFF00) | (px[i] >> 16 & 0xFF);
                        bool inch = tif.GetFieldDefaulted(TiffTag.RESOLUTIONUNIT)[0].ToInt() != 3;
                        owner.ImageHandle = AxImageKit.AddImage(new AxImageKit.Img { Bmp = Pixels.Make(px, w, h), Bits = FileBitCount, XDpi = Dpi(tif, TiffTag.XRESOLUTION, inch), YDpi = Dpi(tif, TiffTag.YRESOLUTION, inch) });
                        return Done(true);
                    }
                }
            }
            catch (Exception)
            {
                return Done(false);
            }
        }

        static float Dpi(Tiff tif, TiffTag tag, bool inch)
        {
            FieldValue[] v = tif.GetField(tag);
            float d = v == null ? 0 : v[0].ToFloat() * (inch ? 1 : 2.54f);
            return d > 0 ? d : 200;
        }

        bool Done(bool ok)
        {
            owner.ErrorStatus = ok ? 0 : 1;
            return ok;
        }

        /// <summary>
        /// Writes the image behind ImageHandle (0: the held one) to FileName as a TIFF page. The G4
        /// types write 1-bit CCITT G4; other types keep the image's depth (1-bit, 8-bit gray or
        /// 24-bit colour, LZW). Resolution is kept.
        /// </summary>
        public bool SaveFile(SaveFileConstants SaveType, int ImageHandle)
        {
            AxImageKit.Img img = AxImageKit.GetImage(ImageHandle == 0 ? owner.ImageHandle : ImageHandle);
            if (img == null) return Done(false);
            try
            {
                bool g4 = SaveType == SaveFileConstants.SF_TIFF_MONONG4 || SaveType == SaveFileConstants.TIFF_EXTENDEDMMR || SaveType == SaveFileConstants.ikSaveTIFFGroup4;
                bool mono = g4 || img.Bits == 1, gray = !mono && img.Bits == 8;
                int w = img.Bmp.Width, h = img.Bmp.Height;
                int[] px = Pixels.Read(img.Bmp);
                bool append = TiffAppend && System.IO.File.Exists(FileName);
                using (FileStream fs = new FileStream(FileName, append ? FileMode.Open : FileMode.Create, FileAccess.ReadWrite))
                using (Tiff tif = Tiff.ClientOpen(FileName, append ? "a" : "w", fs, new TiffStream()))
                {
                    if (tif == null) return Done(false);
                    tif.SetField(TiffTag.IMAGEWIDTH, w);
                    tif.SetField(TiffTag.IMAGELENGTH, h);
                    tif.SetField(TiffTag.BITSPERSAMPLE, mono ? 1 : 8);
                    tif.SetField(TiffTag.SAMPLESPERPIXEL, mono || gray ? 1 : 3);
                    tif.SetField(TiffTag.PHOTOMETRIC, mono ? Photometric.MINISWHITE : gray ? Photometric.MINISBLACK : Photometric.RGB);
                    tif.SetField(TiffTag.COMPRESSION, g4 ? Compression.CCITTFAX4 : Compression.LZW);
                    tif.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG);
                    tif.SetField(TiffTag.ROWSPERSTRIP, h);
                    tif.SetField(TiffTag.XRESOLUTION, img.XDpi);
                    tif.SetField(TiffTag.YRESOLUTION, img.YDpi);
                    tif.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH);
                    byte[] line = new byte[mono ? (w + 7) / 8 : gray ? w : w * 3];
                    for (int y = 0; y < h; y++)
                    {
                        Array.Clear(line, 0, line.Length);
                        for (int x = 0; x < w; x++)
                        {
                            int p = px[y * w + x];
                            if (mono) { if (Pixels.IsInk(p)) line[x >> 3] |= (byte)(0x80 >> (x & 7)); }
                            else if (gray) line[x] = (byte)Pixels.Luma(p);
                            else { line[x * 3] = (byte)(p >> 16); line[x * 3 + 1] = (byte)(p >> 8); line[x * 3 + 2] = (byte)p; }
                        }
                        if (!tif.WriteScanline(line, y)) return Done(false);
                    }
                    return Done(tif.WriteDirectory());
                }
            }
            catch (Exception)
            {
                return Done(false);
            }
        }
    }
}
