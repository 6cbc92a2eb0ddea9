/*
 * Helpers for Windows-style paths and for a three-pixel edge drawn with GDI+. Lists of directories
 * or file patterns are single strings with ';' between entries. GetPathFileExt cuts the directory
 * list into pieces and hands each piece, with the pattern list, to GetPathFileExtSub. Every call
 * adds to one shared List that drops case-insensitive duplicates, so a pattern found under two
 * directories is kept once. With no directory list, GetPathFileExt_Split gathers the patterns
 * alone; the remaining methods each check one path, file or extension list.
 */
using System;

using System.IO;
using System.Text;

using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;


using System.Windows.Forms;

using System.Collections.Generic;

namespace Gartavan.ImageKit.Win
{
    internal sealed class PathUtil
    {
        /// <summary>
        /// Separator used by GetPathDir, GetPathFileExt and both pattern walkers.
        /// </summary>
        private const char PathListSeparator = ';';

        /// <summary>
        /// Draws three nested lines on the top and left in the first pen, then three on the bottom
        /// and right in the second. bPush picks near-white over mid-grey; otherwise the colours are
        /// pale pink over light grey.
        /// </summary>
        internal static void DrawDisplayEdge(Graphics g, Rectangle rc, bool bPush)
        {
            // Changes the caller's Graphics to pixel units and leaves it that way after returning,
            // so the integer offsets below are whole device pixels.
            g.PageUnit = GraphicsUnit.Pixel;
            int left = rc.Left;
            int right = rc.Right;
            int top = rc.Top;
            int bottom = rc.Bottom;
            Pen pen;
            Pen pen2;
            if (bPush)
            {
                pen = new Pen(Color.FromArgb(252, 252, 252));
                pen2 = new Pen(Color.FromArgb(130, 130, 130));
            }
            else
            {
                pen = new Pen(Color.FromArgb(255, 180, 180));
                pen2 = new Pen(Color.FromArgb(170, 170, 170));
            }
            pen.DashStyle = DashStyle.Solid;
            pen2.DashStyle = DashStyle.Solid;
            // Each line sits one pixel further in, down and to the right. The inner left line
            // stops at bottom - 1, where it meets the inner bottom line drawn in pen2.
            g.DrawLine(pen, left + 0, top + 0, right + 0, top + 0);
            g.DrawLine(pen, left + 0, top + 1, left + 0, bottom + 0);
            g.DrawLine(pen, left + 1, top + 1, right + 0, top + 1);
            g.DrawLine(pen, left + 1, top + 2, left + 1, bottom + 0);
            g.DrawLine(pen, left + 2, top + 2, right + 0, top + 2);
            g.DrawLine(pen, left + 2, top + 3, left + 2, bottom - 1);
            // The second pen draws after the first, so the corner where the top row reaches
            // rc.Right ends up in the second colour.
            g.DrawLine(pen2, left + 0, bottom + 0, right + 0, bottom + 0);
            g.DrawLine(pen2, right + 0, top + 0, right + 0, bottom + 0);
            g.DrawLine(pen2, left + 1, bottom - 0, right + 0, bottom - 0);
            g.DrawLine(pen2, right - 0, top + 1, right - 0, bottom - 0);
            g.DrawLine(pen2, left + 2, bottom - 1, right - 1, bottom - 1);
            g.DrawLine(pen2, right - 1, top + 2, right - 1, bottom - 1);
            pen.Dispose();
            pen2.Dispose();
        }

        /// <summary>
        /// Returns the file's length in bytes, or 0 when it does not exist. Any exception while
        /// building or reading the FileInfo, such as an invalid path, also yields 0, so 0 cannot
        /// tell an empty file from a missing one.
        /// </summary>
        internal static long DataFileNameSize(string lpFilename)
        {
            try
            {
                FileInfo fileInfo = new FileInfo(lpFilename);
                if (!fileInfo.Exists)
                {
                    return 0L;
                }
                return fileInfo.Length;
            }
            catch
            {
                return 0L;
            }
        }

        /// <summary>
        /// Returns true whenever the second character is not ':', so only drive-letter paths are
        /// checked; for those, true means the letter names a logical drive of this machine.
        /// </summary>
        internal static bool IsSetDrive(string name)
        {
            bool result = false;
            if (name[1] != ':')
            {
                return true;
            }
            string[] logicalDrives = Directory.GetLogicalDrives();
            for (int i = 0; i < logicalDrives.Length; i++)
            {
                // Compares only the first character of each, ignoring case: e:\photos matches the
                // root E:\, while q:\x matches none and gives false.
                if (string.Compare(name, 0, logicalDrives[i], 0, 1, true) == 0)
                {
                    result = true;
                    break;
                }
            }
            return result;
        }

        /// <summary>
        /// Empty input gives null, and input without ';' gives a one-element array. Otherwise only
        /// a trailing empty entry is dropped, so C:\a;C:\b; gives two entries while C:\a;;C:\b
        /// keeps the empty middle one.
        /// </summary>
        internal static string[] GetPathDir(string InPtr)
        {
            if (InPtr.Length < 1)
            {
                return null;
            }
            if (InPtr.IndexOf(PathListSeparator) == -1)
            {
                return new string[1]
                {
                    InPtr
                };
            }
            string[] dirs = InPtr.Split(PathListSeparator);
            int last = dirs.Length - 1;
            if (dirs[last].Length < 1)
            {
                string[] trimmed = new string[last];
                Array.Copy(dirs, trimmed, last);
                return trimmed;
            }
            return dirs;
        }

        /// <summary>
        /// Finds the first ExtArray entry whose extension matches File's, ignoring case. On a
        /// match, Ext receives that entry's extension in upper case and the result is true; with no
        /// match, Ext is left empty.
        /// </summary>
        internal static bool GetFileExt(string File, ref StringBuilder Ext, string[] ExtArray)
        {
            bool result = false;
            Ext.Length = 0;
            string upperName = File.ToUpper();
            for (int i = 0; i < ExtArray.Length; i++)
            {
                if (ExtArray[i].Length < 1)
                {
                    continue;
                }
                // Only the part after the first dot is used, so both *.jpg and jpg yield JPG.
                int dot = ExtArray[i].IndexOf('.');
                string entryExt;
                if (dot == -1)
                {
                    entryExt = ExtArray[i].ToUpper();
                }
                else
                {
                    try
                    {
                        entryExt = ExtArray[i].Substring(dot + 1).ToUpper();
                    }
                    catch
                    {
                        entryExt = "";
                    }
                }
                // The entry's extension gets the one-character string from ResourceStrings as a
                // prefix. That joined text is compared with Path.GetExtension, which returns the
                // file name's text from its last dot onward.
                string dotExt = (string)ResourceStrings.ResourceTextAt46() + entryExt;
                string extension = Path.GetExtension(upperName);
                if (string.Compare(extension, dotExt, true) == 0)
                {
                    Ext.Append(entryExt);
                    result = true;
                    break;
                }
            }
            return result;
        }

        /// <summary>
        /// Returns the distinct file patterns, in first-seen order, gathered from every existing
        /// directory in the list, or null when none were gathered.
        /// </summary>
        internal static string[] GetPathFileExt(string dir, string StrExt)
        {
            int num;
            StringBuilder stringBuilder = new StringBuilder();
            List<string> list = new List<string>();
            // With no directory list, patterns are taken as written and no directory is checked.
            if (dir == null || (num = dir.Length) < 1)
            {
                GetPathFileExt_Split(StrExt, ref list);
            }
            else
            {
                int start = 0;
                while (start < num)
                {
                    stringBuilder.Length = 0;
                    int count = 0;
                    for (int i = start; i < num; i++)
                    {
                        if (dir[i] == PathListSeparator)
                        {
                            break;
                        }
                        stringBuilder.Append(dir[i]);
                        count++;
                    }
                    // count also covers the separator, so the next pass starts after it. For
                    // C:\a;D:\b, the first pass copies 4 characters, start becomes 5, and the
                    // second pass reads D:\b.
                    count++;
                    GetPathFileExtSub(stringBuilder.ToString(), StrExt, ref list);
                    start += count;
                }
            }
            if (list.Count < 1)
            {
                return null;
            }
            string[] array = new string[list.Count];
            num = 0;
            while (num < list.Count)
            {
                array[num] = list[num];
                num++;
            }
            return array;
        }

        /// <summary>
        /// Does nothing unless StrExt is non-empty and dir exists. Returns the list's total count,
        /// not the number of patterns just added.
        /// </summary>
        private static int GetPathFileExtSub(string dir, string StrExt, ref List<string> ExtArray)
        {
            if (string.IsNullOrEmpty(StrExt))
            {
                return 0;
            }
            try
            {
                DirectoryInfo directoryInfo = new DirectoryInfo(dir);
                if (!directoryInfo.Exists)
                {
                    return 0;
                }
            }
            catch
            {
                return 0;
            }
            int sep = StrExt.IndexOf(PathListSeparator);
            // StrExt is consumed from the front. Each pass takes the text before the next ';', or
            // all that is left when there is none, and then removes it; the loop ends once StrExt
            // is empty.
            for (int i = 0; sep != -1 || StrExt.Length > 0; sep = StrExt.IndexOf(PathListSeparator))
            {
                bool found = false;
                bool failed = false;
                string pattern;
                if (sep != -1)
                {
                    pattern = StrExt.Substring(0, sep);
                }
                else
                {
                    pattern = StrExt;
                }
                string path = IncludeBackslash(dir) + pattern;
                try
                {
                    // A pattern without '?' or '*' is cut down to its file-name part through
                    // FileInfo, so sub\x.bmp is stored as x.bmp. Wildcard patterns are kept as
                    // written, and a pattern whose combined path FileInfo rejects is skipped.
                    if (pattern.IndexOfAny(new char[2]
                    {
                        '?',
                        '*'
                    }) == -1)
                    {
                        FileInfo fileInfo = new FileInfo(path);
                        pattern = fileInfo.Name;
                    }
                }
                catch
                {
                    failed = true;
                }
                if (!failed)
                {
                    if (ExtArray.Count > 0)
                    {
                        for (i = 0; i < ExtArray.Count; i++)
                        {
                            if (string.Compare(ExtArray[i], pattern, true) == 0)
                            {
                                found = true;
                                break;
                            }
                        }
                    }
                    if (!found)
                    {
                        ExtArray.Add(pattern);
                    }
                }
                if (sep != -1)
                {
                    StrExt = StrExt.Remove(0, sep + 1);
                }
                else
                {
                    StrExt = "";
                }
            }
            return ExtArray.Count;
        }

        /// <summary>
        /// Takes each entry ended by ';' from StrExt and adds it unless the list already holds it,
        /// ignoring case.
        /// </summary>
        private static int GetPathFileExt_Split(string StrExt, ref List<string> ExtArray)
        {
            if (string.IsNullOrEmpty(StrExt))
            {
                return 0;
            }
            int sep = StrExt.IndexOf(PathListSeparator);
            int i = 0;
            for (; sep != -1; sep = StrExt.IndexOf(PathListSeparator))
            {
                bool found = false;
                string pattern = StrExt.Substring(0, sep);
                if (ExtArray.Count > 0)
                {
                    for (i = 0; i < ExtArray.Count; i++)
                    {
                        if (string.Compare(ExtArray[i], pattern, true) == 0)
                        {
                            found = true;
                            break;
                        }
                    }
                }
                if (!found)
                {
                    ExtArray.Add(pattern);
                }
                StrExt = StrExt.Remove(0, sep + 1);
            }
            return ExtArray.Count;
        }

        /// <summary>
        /// Adds a backslash unless dev already ends in one, so C:\img and C:\img\ both give
        /// C:\img\. Null or empty input gives null.
        /// </summary>
        internal static string IncludeBackslash(string dev)
        {
            if (string.IsNullOrEmpty(dev))
            {
                return null;
            }
            StringBuilder stringBuilder = new StringBuilder(dev);
            if (stringBuilder[stringBuilder.Length - 1] != '\\')
            {
                stringBuilder.Append('\\');
            }
            return stringBuilder.ToString();
        }

        internal static bool IsPathDelimiter(string s)
        {
            if (s == null || s.Length < 1)
            {
                return false;
            }
            if (s[s.Length - 1] == '\\')
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// index counts from 1 and tests the character at index - 1, so for C:\ index 3 gives true
        /// and index 2 gives false. Values below 1 or past the length give false.
        /// </summary>
        internal static bool IsPathDelimiter(string s, int index)
        {
            if (s == null || index < 1 || index > s.Length)
            {
                return false;
            }
            if (s[index - 1] == '\\')
            {
                return true;
            }
            return false;
        }
    }
}
