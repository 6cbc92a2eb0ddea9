/*
 * Plain value types for thumbnail data, copied whenever they are assigned. ThumbnailComparer sorts
 * IKSORTDATA by pFileName and Size, and the IKTHUMBINDEX structs hold strings and a stream beside
 * int fields named for lengths.
 */
using System;
using System.Drawing;


namespace Gartavan.ImageKit.Win
{
    internal struct IKSORTDATA
    {
        public Image Handle;
        public string pDirName;
        public string pFileName;
        public string DateTime;

        public int Page;
        public bool Select;
        public Size Size;
    }

    internal struct IKTHUMBINDEX_FILE
    {
        public int DirLen;
        public string pDirName;

        public int FileLen;
        public string pFileName;

        public string DateTime;
        public int Page;

        public int BmpLen;
        public System.IO.MemoryStream pBmp;
    }

    internal struct IKTHUMBINDEX_FILE_HEAD
    {
        public int IDLen;
        public string lpID;
        public int ThumbnailSize;
    }
}
