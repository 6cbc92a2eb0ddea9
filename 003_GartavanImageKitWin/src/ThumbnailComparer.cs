/*
 * Orders boxed IKSORTDATA items for non-generic sorts such as ArrayList.Sort, in one of three
 * ways: by file name ignoring case, by pixel area of Size, or by the list extension each file name
 * matches. Ascending keeps the natural order, and any other SortOrder, None included, reverses it.
 * An unrecognised sort kind reports every pair as equal, and items of any other type make the
 * casts throw InvalidCastException.
 */
using System;


using System.Drawing;
using System.Collections;
using System.Windows.Forms;

namespace Gartavan.ImageKit.Win
{
    internal sealed class ThumbnailComparer : IComparer
    {
        private ThumbnailSort sortKind;
        private SortOrder order;
        /// <summary>
        /// Extension list entries, either bare or with text before a dot; empty entries are
        /// skipped.
        /// </summary>
        private string[] extensions;

        public ThumbnailComparer(ThumbnailSort sort, SortOrder sortOrder, string[] fileExtArray)
        {
            sortKind = sort;
            order = sortOrder;
            extensions = fileExtArray;
        }

        public int Compare(object x, object y)
        {
            switch (sortKind)
            {
                case ThumbnailSort.FileName:
                    return ((order == SortOrder.Ascending) ? 1 : -1) * string.Compare(((IKSORTDATA)x).pFileName, ((IKSORTDATA)y).pFileName, true);
                case ThumbnailSort.Size:
                    {
                        // Area is width times height: 100x50 gives 5000 and 80x80 gives 6400, so
                        // ascending returns -1400 and the smaller image sorts first.
                        int areaX = ((IKSORTDATA)x).Size.Width * ((IKSORTDATA)x).Size.Height;
                        int areaY = ((IKSORTDATA)y).Size.Width * ((IKSORTDATA)y).Size.Height;
                        return ((order == SortOrder.Ascending) ? 1 : -1) * (areaX - areaY);
                    }
                case ThumbnailSort.FileExtName:
                    {
                        // Slot 0 holds the extension found for x and slot 1 the one for y. A name
                        // that matches no entry leaves its slot null, and string.Compare places
                        // null before any string.
                        string[] matched = new string[2];
                        for (int i = 0; i < 2; i++)
                        {
                            string fileName = ((i == 0) ? ((IKSORTDATA)x).pFileName : ((IKSORTDATA)y).pFileName).ToUpper();
                            // The first matching entry wins, so a later entry naming the same
                            // extension is never reached.
                            for (int j = 0; j < extensions.Length; j++)
                            {
                                if (extensions[j].Length < 1)
                                {
                                    continue;
                                }
                                int dot = extensions[j].IndexOf('.');
                                string ext;
                                try
                                {
                                    // With no dot, IndexOf gives -1 and Substring(0) keeps the
                                    // whole entry, so png gives PNG and *.jpg gives JPG.
                                    ext = extensions[j].Substring(dot + 1).ToUpper();
                                }
                                catch
                                {
                                    ext = "";
                                }
                                // The file's own extension is compared with the entry's.
                                string dotExt = "." + ext;
                                if (string.Compare(System.IO.Path.GetExtension(fileName), dotExt, true) == 0)
                                {
                                    matched[i] = ext;
                                    break;
                                }
                            }
                        }
                        switch (order)
                        {
                            case SortOrder.Ascending:
                                // Compares slot 0 (x) with slot 1 (y). The descending case swaps
                                // the operands.
                                return string.Compare(matched[0], matched[1], true);
                            default:
                                return string.Compare(matched[1], matched[0], true);
                        }
                    }
                default:
                    return 0;
            }
        }
    }
}
