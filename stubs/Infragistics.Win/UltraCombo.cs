// Stand-in for the Infragistics grid library (Infragistics.Win.UltraWinGrid): not the real library.
// A ComboBox bound to the table that DataSource/DataMember name, showing DisplayMember. As a grid
// column's EditorComponent it gives that column's cells their value list.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraCombo : ComboBox, ISupportInitialize
    {
        private object dataSource;
        private string dataMember;
        private DataTable table;
        private bool initializing;

        public new object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; Bind(); }
        }

        public string DataMember
        {
            get { return dataMember; }
            set { dataMember = value; Bind(); }
        }

        public UltraGridLayout DisplayLayout { get; } = new UltraGridLayout();

        // The grid cell whose value list this combo last gave.
        internal UltraGridCell ListOwner { get; set; }

        // Opens or closes the list: that of the grid cell it serves, else its own.
        public void ToggleDropdown()
        {
            UltraGridCell cell = ListOwner;
            if (cell != null && cell.Row.Index >= 0)
            {
                if (cell.DroppedDown) cell.Row.Grid.CloseList();
                else cell.Row.Grid.ShowList(cell);
            }
            else
            {
                DroppedDown = !DroppedDown;
            }
        }

        void ISupportInitialize.BeginInit()
        {
            initializing = true;
        }

        void ISupportInitialize.EndInit()
        {
            initializing = false;
            Bind();
        }

        internal void RaiseDoubleClick(EventArgs e)
        {
            OnDoubleClick(e);
        }

        // Width of the list: the band column of DisplayMember.
        internal int ListWidth
        {
            get
            {
                if (DisplayLayout.Bands.Count == 0) return 0;
                UltraGridColumn column = DisplayLayout.Bands[0].Columns.Find(DisplayMember);
                return column?.Width ?? 0;
            }
        }

        // Display text and value (ValueMember) of each row of the bound table.
        internal List<KeyValuePair<string, object>> ListItems()
        {
            var items = new List<KeyValuePair<string, object>>();
            if (table == null || table.Columns.Count == 0) return items;
            string display = table.Columns.Contains(DisplayMember) ? DisplayMember : table.Columns[0].ColumnName;
            string value = table.Columns.Contains(ValueMember) ? ValueMember : display;
            foreach (DataRow row in table.Rows)
            {
                if (row.RowState == DataRowState.Deleted) continue;
                items.Add(new KeyValuePair<string, object>(Convert.ToString(row[display]), row[value]));
            }
            return items;
        }

        private void Bind()
        {
            if (initializing) return;
            table = null;
            if (dataSource is DataSet set)
            {
                if (!string.IsNullOrEmpty(dataMember)) table = set.Tables.Contains(dataMember) ? set.Tables[dataMember] : null;
                else if (set.Tables.Count > 0) table = set.Tables[0];
            }
            else
            {
                table = dataSource as DataTable;
            }
            if (table != null) DisplayLayout.SyncColumns(table);
            base.DataSource = table;
        }
    }
}
