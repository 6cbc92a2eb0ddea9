// Stand-in for Atalasoft.Imaging.WinControls.ThumbnailView of the Atalasoft imaging library: not the real library.
// A list of PDF page thumbnails; each page is drawn as a blank white page of its proportions.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Windows.Forms;
using Atalasoft.Imaging.PdfRasterization;

namespace Atalasoft.Imaging.WinControls
{
    public class Margin
    {
        public Margin(int left, int top, int right, int bottom)
        {
            Left = left;
            Top = top;
            Right = right;
            Bottom = bottom;
        }

        public int Left { get; set; }

        public int Top { get; set; }

        public int Right { get; set; }

        public int Bottom { get; set; }
    }

    public class Thumbnail
    {
        internal SizeF PageSize;

        internal Thumbnail(string fileName, int frameIndex, string text)
        {
            FileName = fileName;
            FrameIndex = frameIndex;
            Text = text;
        }

        public string FileName { get; }

        public int FrameIndex { get; }

        public string Text { get; }
    }

    public class ThumbnailCollection
    {
        private readonly ThumbnailView owner;
        private readonly List<Thumbnail> items = new List<Thumbnail>();

        internal ThumbnailCollection(ThumbnailView owner)
        {
            this.owner = owner;
        }

        public int Count => items.Count;

        public Thumbnail this[int index] => items[index];

        /// <summary>Adds page frameIndex (0 = first) of a PDF file.</summary>
        public Thumbnail Add(string fileName, int frameIndex, string text)
        {
            Thumbnail item = new Thumbnail(fileName, frameIndex, text);
            // Add works only on PDF files: it opens the file and reads the page size at once on
            // the calling thread, so a missing or unreadable file throws here. Atalasoft's view
            // instead loads thumbnails from any registered image format on worker threads, and
            // shows LoadErrorMessage for an image that fails.
            using (FileStream stream = new FileStream(fileName, FileMode.Open, FileAccess.Read))
            {
                item.PageSize = PdfDecoder.PageSize(stream, frameIndex);
            }
            items.Add(item);
            owner.AddItem(item);
            return item;
        }

        public void Clear()
        {
            items.Clear();
            owner.ClearItems();
        }
    }

    public class ThumbnailView : Control
    {
        private readonly ListView list = new ListView();
        private readonly ImageList images = new ImageList();

        public ThumbnailView()
        {
            images.ColorDepth = ColorDepth.Depth32Bit;
            images.ImageSize = new Size(100, 100);
            list.Dock = DockStyle.Fill;
            list.HideSelection = false;
            list.MultiSelect = false;
            list.LargeImageList = images;
            list.SelectedIndexChanged += (sender, e) => SelectedIndexChanged?.Invoke(this, e);
            Controls.Add(list);
            Items = new ThumbnailCollection(this);
        }

        public event EventHandler SelectedIndexChanged;

        public ThumbnailCollection Items { get; }

        public ReadOnlyCollection<Thumbnail> SelectedItems
        {
            get
            {
                List<Thumbnail> selected = new List<Thumbnail>();
                foreach (int index in list.SelectedIndices)
                {
                    selected.Add(Items[index]);
                }
                return selected.AsReadOnly();
            }
        }

        /// <summary>Indices of the selected thumbnails; Add(index) selects one.</summary>
        public ListView.SelectedIndexCollection SelectedIndices => list.SelectedIndices;

        /// <summary>Size of a thumbnail; at most 256 x 256 (the list's image limit).</summary>
        public Size ThumbnailSize
        {
            get { return images.ImageSize; }
            set
            {
                images.Images.Clear();
                images.ImageSize = new Size(Math.Min(value.Width, 256), Math.Min(value.Height, 256));
                for (int i = 0; i < Items.Count; i++)
                {
                    images.Images.Add(Draw(Items[i]));
                    list.Items[i].ImageIndex = i;
                }
            }
        }

        /// <summary>
        /// This stub only stores Margins and the settings below it, and none of them changes layout
        /// or drawing. In Atalasoft's view they set thumbnail spacing, the highlight and
        /// drag-selection looks, the load error text and the number of loading threads.
        /// </summary>
        public Margin Margins { get; set; }

        public Color DragSelectionColor { get; set; }

        public Color HighlightBackgroundColor { get; set; }

        public Color HighlightTextColor { get; set; }

        public Color SelectionRectangleBackColor { get; set; }

        public DashStyle SelectionRectangleDashStyle { get; set; }

        public Color SelectionRectangleLineColor { get; set; }

        public string LoadErrorMessage { get; set; }

        public int MaxWorkerThreads { get; set; }

        public Image ThumbnailBackground { get; set; }

        public Point ThumbnailOffset { get; set; }

        internal void AddItem(Thumbnail item)
        {
            images.Images.Add(Draw(item));
            list.Items.Add(item.Text, images.Images.Count - 1);
        }

        internal void ClearItems()
        {
            list.Items.Clear();
            images.Images.Clear();
        }

        // A white page of the page's proportions with a grey edge, centred in the thumbnail size.
        private Bitmap Draw(Thumbnail item)
        {
            Size size = images.ImageSize;
            float scale = Math.Min((size.Width - 1) / item.PageSize.Width, (size.Height - 1) / item.PageSize.Height);
            int width = Math.Max(1, (int)(item.PageSize.Width * scale));
            int height = Math.Max(1, (int)(item.PageSize.Height * scale));
            Bitmap bitmap = new Bitmap(size.Width, size.Height);
            using (Graphics g = Graphics.FromImage(bitmap))
            {
                Rectangle page = new Rectangle((size.Width - width) / 2, (size.Height - height) / 2, width, height);
                g.FillRectangle(Brushes.White, page);
                g.DrawRectangle(Pens.Gray, page);
            }
            return bitmap;
        }
    }
}
