// Stand-in for the Infragistics grid library (Infragistics.Win.UltraWinGrid): not the real library.
// Rows and cells of UltraGrid: each row is a DataRow of the bound table, each cell one of its columns.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;

namespace Infragistics.Win.UltraWinGrid
{
    public class RowsCollection : IEnumerable<UltraGridRow>
    {
        private readonly UltraGrid grid;

        internal RowsCollection(UltraGrid grid)
        {
            this.grid = grid;
        }

        public int Count => grid.RowCount;

        public UltraGridRow this[int index] => grid.GetRow(index);

        public IEnumerator<UltraGridRow> GetEnumerator()
        {
            for (int i = 0; i < Count; i++) yield return this[i];
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class UltraGridRow
    {
        internal UltraGridRow(UltraGrid grid, DataRow dataRow)
        {
            Grid = grid;
            DataRow = dataRow;
            Cells = new CellsCollection(this);
        }

        internal UltraGrid Grid { get; }
        internal DataRow DataRow { get; }

        // The row's position in the grid; -1 once it has left the table.
        public int Index => Grid.IndexOf(DataRow);

        public CellsCollection Cells { get; }
    }

    public class CellsCollection
    {
        private readonly UltraGridRow row;
        private readonly Dictionary<string, UltraGridCell> cells = new Dictionary<string, UltraGridCell>(StringComparer.OrdinalIgnoreCase);

        internal CellsCollection(UltraGridRow row)
        {
            this.row = row;
        }

        public UltraGridCell this[int index] => this[row.DataRow.Table.Columns[index].ColumnName];

        public UltraGridCell this[string key]
        {
            get
            {
                UltraGridCell cell;
                if (!cells.TryGetValue(key, out cell))
                {
                    if (!row.DataRow.Table.Columns.Contains(key)) throw new ArgumentException("No column " + key);
                    cell = new UltraGridCell(row, row.DataRow.Table.Columns[key].ColumnName);
                    cells.Add(key, cell);
                }
                return cell;
            }
        }

        internal UltraGridCell Find(string key)
        {
            UltraGridCell cell;
            return cells.TryGetValue(key, out cell) ? cell : null;
        }
    }

    public class UltraGridCell
    {
        private Appearance appearance;

        internal UltraGridCell(UltraGridRow row, string key)
        {
            Row = row;
            Key = key;
        }

        internal string Key { get; }
        internal UltraGridColumn Column => Row.Grid.FindColumn(Key);
        internal bool HasAppearance => appearance != null;

        public UltraGridRow Row { get; }

        // Reads and writes the DataRow; a write raises BeforeCellUpdate and AfterCellUpdate.
        public object Value
        {
            get { return Row.DataRow[Key]; }
            set { Row.Grid.UpdateCell(this, value); }
        }

        /// <summary>
        /// In this stub Text is only Convert.ToString of the stored value, so a null or DBNull
        /// value gives an empty string. In Infragistics, Text is the text the cell displays, after
        /// the column's format and value list are applied.
        /// </summary>
        public string Text => Convert.ToString(Value);

        public Appearance Appearance
        {
            get
            {
                if (appearance == null)
                {
                    appearance = new Appearance();
                    appearance.Changed = Row.Grid.RepaintCells;
                }
                return appearance;
            }
        }

        public Component EditorComponentResolved => Column?.EditorComponent;

        public bool IsInEditMode => Row.Grid.IsInEditMode(this);

        public bool Selected
        {
            get { return Row.Grid.ViewCell(this)?.Selected ?? false; }
            set
            {
                var view = Row.Grid.ViewCell(this);
                if (view != null) view.Selected = value;
            }
        }

        // True drops the cell's value list down (raising BeforeCellListDropDown); False closes it.
        public bool DroppedDown
        {
            get { return Row.Grid.IsListShown(this); }
            set
            {
                if (value) Row.Grid.DropDown(this);
                else Row.Grid.CloseList();
            }
        }

        /// <summary>
        /// storeInUndo is ignored here and nothing is recorded. In Infragistics, true stores the
        /// change in the grid's undo history.
        /// </summary>
        public void SetValue(object value, bool storeInUndo)
        {
            Row.Grid.UpdateCell(this, value);
        }

        public bool Activate()
        {
            return Row.Grid.ActivateCell(this);
        }
    }
}
