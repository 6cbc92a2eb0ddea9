/*
 * Event payloads for thumbnail work: each names the directory and file of one image with its
 * number and the total count, and ThumbnailEventArgs adds a rectangle. Values are set once in the
 * constructor and exposed through getters, except the image number of ThumbnailLoadEventArgs,
 * which code inside the assembly can overwrite later.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Gartavan.ImageKit.Win
{
    public class ThumbnailEventArgs : EventArgs
    {
        /// <summary>
        /// Stores the arguments as given without checks, so null names or a number above the total
        /// pass through unchanged.
        /// </summary>
        public ThumbnailEventArgs(string directoryName, string fileName, int imageNumber, int totalImageNumber, Rectangle rect)
        {
            this.directoryName = directoryName;
            this.fileName = fileName;
            this.imageNumber = imageNumber;
            this.totalImageNumber = totalImageNumber;
            this.rect = rect;
        }

        public string DirectoryName
        {
            get { return directoryName; }
        }

        public string FileName
        {
            get { return fileName; }
        }

        public int ImageNumber
        {
            get { return imageNumber; }
        }

        public int TotalImageNumber
        {
            get { return totalImageNumber; }
        }

        public Rectangle Rect
        {
            get { return rect; }
        }

        private readonly string directoryName;

        private readonly string fileName;

        private readonly int imageNumber;

        private readonly int totalImageNumber;

        private readonly Rectangle rect;
    }

    public class ThumbnailLoadEventArgs : EventArgs
    {
        public ThumbnailLoadEventArgs(string directoryName, string fileName, int imageNumber, int totalImageNumber)
        {
            this.directoryName = directoryName;
            this.fileName = fileName;
            this.imageNumber = imageNumber;
            this.totalImageNumber = totalImageNumber;
        }

        public string DirectoryName
        {
            get { return directoryName; }
        }

        public string FileName
        {
            get { return fileName; }
        }

        public int ImageNumber
        {
            get { return imageNumber; }
        }

        public int TotalImageNumber
        {
            get { return totalImageNumber; }
        }

        /// <summary>
        /// Internal, so only this assembly can change the number; ImageNumber reads the field
        /// directly, so any later read returns the new value.
        /// </summary>
        internal void SetImageNumber(int imageNumber)
        {
            this.imageNumber = imageNumber;
        }

        private readonly string directoryName;

        private readonly string fileName;

        private int imageNumber;

        private readonly int totalImageNumber;
    }
}
