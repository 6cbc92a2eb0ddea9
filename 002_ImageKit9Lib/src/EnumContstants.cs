/*
 * Defines the integer option sets handed to the imaging, scanning and printing COM methods, such
 * as print modes, printer capabilities, save formats and display modes. Members without an
 * explicit value are numbered from 0 in declaration order, so the integer that crosses to the COM
 * side is fixed by position. Inserting or reordering a member changes the meaning of every later
 * value. Five of the enums declare no members, so the only values they can carry are casts of
 * integers.
 */
namespace ImageKit9Lib
{
    /// <summary>
    /// The Guid attribute gives the enum a fixed type-library identity; it has no effect on the
    /// member values.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("831DBC62-AA26-42E5-AEBF-62439CBEEB1B")]
    public enum PrintModeConstants
    { 
        /// <summary>
        /// ikPrinterName is 0, ikPrintFileName 1 and ikDevMode 2; PrintCreateDC in PrintDrawClass
        /// takes this enum as its Mode.
        /// </summary>
        ikPrinterName, 
        ikPrintFileName, 
        ikDevMode, 
    }

    [global::System.Runtime.InteropServices.GuidAttribute("0949032E-2D3D-4950-8214-A2A1D5E8C0B3")]
    public enum PrinterCapabilityConstants
    { 
        /// <summary>
        /// Values run 0, 1, 2 in order; GetArrayNum in PrintDrawClass takes one of them as CapNo.
        /// </summary>
        ikPrinterPaperSize, 
        ikPrinterPaperBin, 
        ikPrinterResolution, 
    }

    [global::System.Runtime.InteropServices.GuidAttribute("D7D144BD-3417-4350-BB0B-FE07E1E4F903")]
    public enum RemoveNoiseModeConstants
    { 
        ikRemoveNoiseGray, 
        ikRemoveNoiseRGB, 
        /// <summary>
        /// NOISE_INCREASE follows the two ik members and so is 2.
        /// </summary>
        NOISE_INCREASE, 
    }

    [global::System.Runtime.InteropServices.GuidAttribute("8705858D-B787-429C-AEDA-755B0CC25C16")]
    public enum SaveFileConstants
    { 
        /// <summary>
        /// Counting from ikSaveBMP = 0, ikSaveTIFFLZW is 11, ikSavePNG 12 and ikSaveJPEGExif 26.
        /// </summary>
        ikSaveBMP, 
        ikSaveBMPRLE, 
        ikSaveJPEG, 
        ikSaveJPEGProgress, 
        ikSaveGIF, 
        ikSaveTIFFNoncompressed, 
        ikSaveTIFFCcittrle, 
        ikSaveTIFFGroup3_1D, 
        ikSaveTIFFGroup3_2D, 
        ikSaveTIFFGroup4, 
        ikSaveTIFFPackbits, 
        ikSaveTIFFLZW, 
        ikSavePNG, 
        ikSaveFPXNoncompressed, 
        ikSaveFPXSingleColor, 
        ikSaveFPXJpeg, 
        ikSavePCX, 
        ikSaveWMF, 
        ikSaveEMF, 
        ikSaveDXF, 
        ikSaveSVG, 
        ikSaveJPEG2000, 
        ikSaveJPEG2000Stream, 
        ikSaveSXFP21, 
        ikSaveSXFSFC, 
        ikSaveTIFFJPEG, 
        ikSaveJPEGExif, 
        ikSaveJPEGProgressExif, 
        /// <summary>
        /// SF_TIFF_MONONG4 through TIFF_EXTENDEDMMR take 28 to 31, and PreferredTIFFFormat, the
        /// last, is 32; any member added above them shifts all five.
        /// </summary>
        SF_TIFF_MONONG4, 
        SF_TIFF_BY_DEVICE, 
        TIFF_EXTENDED, 
        TIFF_EXTENDEDMMR, 
        PreferredTIFFFormat, 
    }

    [global::System.Runtime.InteropServices.GuidAttribute("F14F3EFC-DD44-40D0-8B69-34F04B2F1D8B")]
    public enum SaveFileDlgFileTypeConstants
    { 
        /// <summary>
        /// Numbering starts at 1, so 0 is not a named dialog type; unlike SaveFileConstants, every
        /// TIFF encoding shares the single value 4.
        /// </summary>
        ikSaveDlgBMP = 1, 
        ikSaveDlgJPEG = 2, 
        ikSaveDlgGIF = 3, 
        ikSaveDlgTIFF = 4, 
        ikSaveDlgPNG = 5, 
        ikSaveDlgFPX = 6, 
        ikSaveDlgPCX = 7, 
        ikSaveDlgWMF = 8, 
        ikSaveDlgEMF = 9, 
        ikSaveDlgDXF = 10, 
        ikSaveDlgSVG = 11, 
        ikSaveDlgJPEG2000 = 12, 
        ikSaveDlgJPEG2000Stream = 13, 
        ikSaveDlgSXFP21 = 14, 
        ikSaveDlgSXFSFC = 15, 
    }

    /// <summary>
    /// DISP_ZOOM comes last, so it is 3: callers pass DISP_ZOOM after setting the display scale
    /// themselves.
    /// </summary>
    public enum DispModeConstants
    { 
        DISP_FIT, 
        DISP_1TO1_FITWIDTH, 
        DISP_1TO1_FITHEIGHT, 
        DISP_ZOOM, 
    }

    /// <summary>
    /// Declares no members, so only integer casts such as (ScrollDirConstants)0 can be passed; the
    /// same holds for the next four enums.
    /// </summary>
    public enum ScrollDirConstants
    { 
    }

    public enum ScanCapabilityConstants
    { 
    }

    public enum CreateVectImageConstants
    { 
    }

    public enum StringFormatFlagsConstants
    { 
    }

    /// <summary>
    /// PrintDrawClass uses this memberless type as UnitMode in its text, paper and focus-rectangle
    /// calls, so callers there must cast an integer.
    /// </summary>
    public enum DeviceUnitModeConstants
    { 
    }

    public enum AreaSelectModeConstants
    { 
        SELECT_AREA, 
    }

    public enum EditToolBarModeConstants
    { 
        /// <summary>
        /// EDITBAR_NONE is 0, OFFMODE 1, PALETTEMODE 2 and RECTMODE 3, so a zero-initialised field
        /// of this type reads as EDITBAR_NONE.
        /// </summary>
        EDITBAR_NONE, 
        OFFMODE, 
        PALETTEMODE, 
        RECTMODE, 
    }

    public enum StretchModeConstants
    { 
        /// <summary>
        /// ELLIPSESTRETCH is 0 and FITTOSIZESTRETCH 1.
        /// </summary>
        ELLIPSESTRETCH, 
        FITTOSIZESTRETCH, 
    }

    /// <summary>
    /// The scan caller's list gives 1 for the mode without a user interface.
    /// </summary>
    public enum ScanUIModeConstants
    { 
        /// <summary>
        /// Because the only member is 1, default(ScanUIModeConstants) is 0, a value with no name
        /// here.
        /// </summary>
        SCAN_UI_NONE = 1, 
    }

    public enum ScanTransferConstants
    { 
        SCAN_TRANSFER_FILE, 
    }

    public enum ScanCompressionConstants
    { 
        SCAN_COMP_DEFAULT, 
    }

    public enum ScanFileFormatConstants
    { 
        SCAN_FF_DEFAULT, 
    }
}
