// Stand-in for the Infragistics grid library (Infragistics.Win.UltraWinGrid): not the real library.
// The layout (bands, columns, override, appearances) of UltraGrid and UltraCombo. The grid uses
// column captions, widths, positions, activation and the band's header visibility; the rest is kept
// as plain values.
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGridLayout
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public AutoFitStyle AutoFitStyle { get; set; }
        public BandsCollection Bands { get; } = new BandsCollection();
        // The designer adds its bands here.
        public BandsCollection BandsSerializer => Bands;
        public UIElementBorderStyle BorderStyle { get; set; }
        public DefaultableBoolean CaptionVisible { get; set; }
        public GroupByBox GroupByBox { get; } = new GroupByBox();
        public int MaxColScrollRegions { get; set; }
        public int MaxRowScrollRegions { get; set; }
        public UltraGridOverride Override { get; } = new UltraGridOverride();
        public ScrollBounds ScrollBounds { get; set; }
        public ScrollStyle ScrollStyle { get; set; }
        public ViewStyleBand ViewStyleBand { get; set; }

        // Band 0 follows the bound table: one column per table column, in table order. A column the
        // designer set up keeps its settings.
        internal void SyncColumns(DataTable table)
        {
            if (Bands.Count == 0) Bands.Add(new UltraGridBand(table.TableName, -1));
            Bands[0].Columns.SyncTo(table);
        }
    }

    public class UltraGridOverride
    {
        public Appearance ActiveCellAppearance { get; set; } = new Appearance();
        public Appearance ActiveRowAppearance { get; set; } = new Appearance();
        public AllowColMoving AllowColMoving { get; set; }
        public AllowColSizing AllowColSizing { get; set; }
        public AllowColSwapping AllowColSwapping { get; set; }
        public UIElementBorderStyle BorderStyleCell { get; set; }
        public UIElementBorderStyle BorderStyleRow { get; set; }
        public Appearance CardAreaAppearance { get; set; } = new Appearance();
        public Appearance CellAppearance { get; set; } = new Appearance();
        public CellClickAction CellClickAction { get; set; }
        public int CellPadding { get; set; }
        public int DefaultRowHeight { get; set; }
        public Appearance FixedHeaderAppearance { get; set; } = new Appearance();
        public FixedRowIndicator FixedRowIndicator { get; set; }
        public FixedRowSortOrder FixedRowSortOrder { get; set; }
        public Appearance GroupByRowAppearance { get; set; } = new Appearance();
        public Appearance HeaderAppearance { get; set; } = new Appearance();
        public HeaderClickAction HeaderClickAction { get; set; }
        public HeaderStyle HeaderStyle { get; set; }
        public MergedCellContentArea MergedCellContentArea { get; set; }
        public Appearance RowAppearance { get; set; } = new Appearance();
        // False hides the row selectors (the grid's row headers).
        public DefaultableBoolean RowSelectors { get; set; }
        public Appearance TemplateAddRowAppearance { get; set; } = new Appearance();
    }

    public class GroupByBox
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance BandLabelAppearance { get; set; } = new Appearance();
        public UIElementBorderStyle BorderStyle { get; set; }
        public Appearance PromptAppearance { get; set; } = new Appearance();
    }

    public class BandsCollection
    {
        private readonly List<UltraGridBand> bands = new List<UltraGridBand>();

        public UltraGridBand this[int index] => bands[index];

        public int Count => bands.Count;

        public void Add(UltraGridBand band)
        {
            bands.Add(band);
        }
    }

    public class UltraGridBand
    {
        /// <summary>
        /// In this stub parentIndex is ignored and not stored, so bands keep no parent link; in
        /// Infragistics it gives the index of the band's parent band, with -1 for the root band.
        /// </summary>
        public UltraGridBand(string key, int parentIndex)
        {
            Key = key;
        }

        internal string Key { get; }
        public bool ColHeadersVisible { get; set; } = true;
        public ColumnsCollection Columns { get; } = new ColumnsCollection();
    }

    public class ColumnsCollection
    {
        private readonly List<UltraGridColumn> columns = new List<UltraGridColumn>();

        public UltraGridColumn this[int index] => columns[index];

        public int Count => columns.Count;

        public void AddRange(object[] items)
        {
            foreach (object item in items) columns.Add((UltraGridColumn)item);
        }

        internal UltraGridColumn Find(string key)
        {
            return columns.Find(c => string.Equals(c.Key, key, System.StringComparison.OrdinalIgnoreCase));
        }

        internal void SyncTo(DataTable table)
        {
            var synced = new List<UltraGridColumn>();
            foreach (DataColumn dc in table.Columns) synced.Add(Find(dc.ColumnName) ?? new UltraGridColumn(dc.ColumnName));
            columns.Clear();
            columns.AddRange(synced);
        }
    }

    public class UltraGridColumn
    {
        private int width;

        public UltraGridColumn(string key)
        {
            Key = key;
        }

        internal string Key { get; }
        // The grid column that shows this column, once bound.
        internal DataGridViewColumn View { get; set; }

        public ColumnHeader Header { get; } = new ColumnHeader();
        public Activation CellActivation { get; set; }
        // The control that edits and drops down this column's cells (an UltraCombo).
        public Component EditorComponent { get; set; }
        // An edited value that is not empty must match this pattern.
        public string RegexPattern { get; set; }

        public int Width
        {
            // Once View is set, Width reads the DataGridView column's width, and a set writes both
            // the field and that column. Infragistics has no DataGridView behind a column.
            get { return View != null ? View.Width : width; }
            set
            {
                width = value;
                if (View != null) View.Width = value;
            }
        }
    }

    public class ColumnHeader
    {
        public string Caption { get; set; }
        public int VisiblePosition { get; set; }
    }
}
