// Stand-in for the Infragistics grid library (Infragistics.Win.UltraWinGrid): not the real library.
// A small grid: a DataGridView inside the control shows the table that DataSource/DataMember name.
// A cell is edited in place; a column whose EditorComponent is an UltraCombo drops that combo's
// list down (F4, Alt+Down, the cell's button, or a double click in the editor).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGrid : Control, ISupportInitialize
    {
        private const int ButtonWidth = 16;

        private readonly GridView view;
        private readonly Dictionary<DataRow, UltraGridRow> rows = new Dictionary<DataRow, UltraGridRow>();
        private object dataSource;
        private string dataMember;
        private DataView boundView;
        private bool initializing;
        // The cell whose edit is being committed: its old value is put back, or AfterCellUpdate raised.
        private UltraGridCell pendingCell;
        private object pendingOriginal;
        private bool pendingRestore;
        private ToolStripDropDown dropDown;
        private ListBox dropList;
        private List<object> dropValues;
        private UltraGridCell dropCell;

        public event CellEventHandler AfterCellUpdate;
        public event CancelableCellEventHandler BeforeCellListDropDown;
        public event BeforeCellUpdateEventHandler BeforeCellUpdate;
        public event CancelEventHandler BeforeEnterEditMode;
        public event CellDataErrorEventHandler CellDataError;

        public UltraGrid()
        {
            Rows = new RowsCollection(this);
            view = new GridView(this)
            {
                Dock = DockStyle.Fill,
                AllowUserToAddRows = false,
                AllowUserToDeleteRows = false,
                EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2,
                MultiSelect = false,
                SelectionMode = DataGridViewSelectionMode.CellSelect,
                BackgroundColor = SystemColors.Window
            };
            view.DataBindingComplete += (s, e) => ApplyLayout();
            view.CellBeginEdit += View_CellBeginEdit;
            view.CellValidating += View_CellValidating;
            view.CellEndEdit += View_CellEndEdit;
            view.DataError += View_DataError;
            view.CellFormatting += View_CellFormatting;
            view.CellPainting += View_CellPainting;
            view.CellMouseClick += View_CellMouseClick;
            view.EditingControlShowing += View_EditingControlShowing;
            Controls.Add(view);
        }

        public object DataSource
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

        public RowsCollection Rows { get; }

        public UltraGridCell ActiveCell
        {
            get { return view.CurrentCell == null ? null : GridCell(view.CurrentCell.RowIndex, view.CurrentCell.ColumnIndex); }
            set
            {
                if (value != null)
                {
                    value.Activate();
                }
                else if (!view.IsCurrentCellInEditMode || view.EndEdit())
                {
                    view.CurrentCell = null;
                }
            }
        }

        /// <summary>
        /// ActiveRow is read-only here and is null whenever no cell is current; the real UltraGrid
        /// lets a row be active, and be set as the active row, without an active cell.
        /// </summary>
        public UltraGridRow ActiveRow => ActiveCell?.Row;

        public bool PerformAction(UltraGridAction action)
        {
            switch (action)
            {
                case UltraGridAction.AboveCell:
                    return MoveRow(-1);
                case UltraGridAction.BelowCell:
                    return MoveRow(1);
                case UltraGridAction.EnterEditMode:
                    if (view.CurrentCell == null || view.CurrentCell.ReadOnly) return false;
                    return view.IsCurrentCellInEditMode || view.BeginEdit(true);
                case UltraGridAction.ExitEditMode:
                    return !view.IsCurrentCellInEditMode || (view.EndEdit() && !view.IsCurrentCellInEditMode);
                default:
                    // SelectSelectedRows: rows are not selected in this grid; nothing is done.
                    return false;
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

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            view.Focus();
        }

        // ---- binding ----

        private void Bind()
        {
            if (initializing) return;
            DataTable table = null;
            // Only one table is bound. With a DataSet and no DataMember, the first table is shown
            // on its own and its relations are not followed, whereas the real UltraGrid shows
            // related tables as child bands.
            if (dataSource is DataSet set)
            {
                if (!string.IsNullOrEmpty(dataMember)) table = set.Tables.Contains(dataMember) ? set.Tables[dataMember] : null;
                else if (set.Tables.Count > 0) table = set.Tables[0];
            }
            else
            {
                table = dataSource as DataTable;
            }
            if (table == null)
            {
                boundView = null;
                view.DataSource = null;
                return;
            }
            if (boundView != null && boundView.Table == table) return;
            DisplayLayout.SyncColumns(table);
            rows.Clear();
            boundView = new DataView(table);
            view.DataSource = boundView;
            ApplyLayout();
        }

        private void ApplyLayout()
        {
            if (DisplayLayout.Bands.Count == 0) return;
            UltraGridBand band = DisplayLayout.Bands[0];
            view.RowHeadersVisible = DisplayLayout.Override.RowSelectors != DefaultableBoolean.False;
            view.ColumnHeadersVisible = band.ColHeadersVisible;
            var placed = new List<UltraGridColumn>();
            foreach (DataGridViewColumn c in view.Columns)
            {
                // A header click never sorts in this stub; the real UltraGrid sorts on a header
                // click when HeaderClickAction is SortSingle or SortMulti.
                c.SortMode = DataGridViewColumnSortMode.NotSortable;
                UltraGridColumn col = band.Columns.Find(c.DataPropertyName);
                if (col == null) continue;
                if (col.View != c)
                {
                    if (!string.IsNullOrEmpty(col.Header.Caption)) c.HeaderText = col.Header.Caption;
                    if (col.Width > 0) c.Width = col.Width;
                    c.ReadOnly = col.CellActivation == Activation.Disabled;
                    col.View = c;
                }
                placed.Add(col);
            }
            placed.Sort((a, b) => a.Header.VisiblePosition.CompareTo(b.Header.VisiblePosition));
            foreach (UltraGridColumn col in placed)
            {
                if (col.Header.VisiblePosition < view.Columns.Count) col.View.DisplayIndex = Math.Max(0, col.Header.VisiblePosition);
            }
            if (DisplayLayout.AutoFitStyle == AutoFitStyle.ExtendLastColumn)
            {
                DataGridViewColumn last = null;
                foreach (DataGridViewColumn c in view.Columns)
                {
                    if (c.Visible && (last == null || c.DisplayIndex > last.DisplayIndex)) last = c;
                }
                if (last != null) last.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            }
        }

        // ---- rows and cells ----

        internal int RowCount
        {
            get
            {
                if (boundView == null) Bind();
                return boundView?.Count ?? 0;
            }
        }

        internal UltraGridRow GetRow(int index)
        {
            if (index < 0 || index >= RowCount) throw new ArgumentOutOfRangeException(nameof(index));
            DataRow dataRow = boundView[index].Row;
            UltraGridRow row;
            if (!rows.TryGetValue(dataRow, out row))
            {
                row = new UltraGridRow(this, dataRow);
                rows.Add(dataRow, row);
            }
            return row;
        }

        internal int IndexOf(DataRow dataRow)
        {
            for (int i = 0; i < RowCount; i++)
            {
                if (boundView[i].Row == dataRow) return i;
            }
            return -1;
        }

        internal UltraGridColumn FindColumn(string key)
        {
            return DisplayLayout.Bands.Count > 0 ? DisplayLayout.Bands[0].Columns.Find(key) : null;
        }

        private UltraGridCell GridCell(int rowIndex, int columnIndex)
        {
            if (rowIndex < 0 || rowIndex >= RowCount || columnIndex < 0) return null;
            return GetRow(rowIndex).Cells[view.Columns[columnIndex].DataPropertyName];
        }

        internal DataGridViewCell ViewCell(UltraGridCell cell)
        {
            int rowIndex = cell.Row.Index;
            if (rowIndex < 0 || rowIndex >= view.Rows.Count) return null;
            foreach (DataGridViewColumn c in view.Columns)
            {
                if (string.Equals(c.DataPropertyName, cell.Key, StringComparison.OrdinalIgnoreCase)) return view[c.Index, rowIndex];
            }
            return null;
        }

        internal bool ActivateCell(UltraGridCell cell)
        {
            DataGridViewCell target = ViewCell(cell);
            if (target == null) return false;
            if (view.CurrentCell == target) return true;
            CloseList();
            if (view.IsCurrentCellInEditMode && !view.EndEdit()) return false;
            view.CurrentCell = target;
            return true;
        }

        internal bool IsInEditMode(UltraGridCell cell)
        {
            return view.IsCurrentCellInEditMode && view.CurrentCell != null && view.CurrentCell == ViewCell(cell);
        }

        internal void RepaintCells()
        {
            view.Invalidate();
        }

        // A value set from code: BeforeCellUpdate (which may cancel), the DataRow, AfterCellUpdate.
        internal void UpdateCell(UltraGridCell cell, object value)
        {
            var before = new BeforeCellUpdateEventArgs(cell, value);
            BeforeCellUpdate?.Invoke(this, before);
            if (before.Cancel) return;
            if (IsInEditMode(cell) && view.EditingControl != null) view.EditingControl.Text = Convert.ToString(value);
            cell.Row.DataRow[cell.Key] = value ?? DBNull.Value;
            AfterCellUpdate?.Invoke(this, new CellEventArgs(cell));
        }

        private bool MoveRow(int step)
        {
            DataGridViewCell current = view.CurrentCell;
            if (current == null) return false;
            int target = current.RowIndex + step;
            if (target < 0 || target >= view.Rows.Count) return false;
            CloseList();
            if (view.IsCurrentCellInEditMode && !view.EndEdit()) return false;
            view.CurrentCell = view[current.ColumnIndex, target];
            return true;
        }

        // ---- editing ----

        private void View_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            var args = new CancelEventArgs();
            BeforeEnterEditMode?.Invoke(this, args);
            e.Cancel = args.Cancel;
        }

        // The edited text is checked here; the DataRow is put back or AfterCellUpdate raised once the
        // grid has stored it (CellEndEdit).
        private void View_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            pendingCell = null;
            if (!view.IsCurrentCellInEditMode) return;
            UltraGridCell cell = GridCell(e.RowIndex, e.ColumnIndex);
            string text = Convert.ToString(e.FormattedValue);
            if (cell == null || text == cell.Text) return;
            pendingCell = cell;
            pendingOriginal = cell.Value;
            pendingRestore = true;
            string pattern = cell.Column?.RegexPattern;
            if (!string.IsNullOrEmpty(pattern) && text.Length > 0 && !Regex.IsMatch(text, pattern))
            {
                if (!RaiseDataError(new CellDataErrorEventArgs("'" + text + "' does not match " + pattern)))
                {
                    pendingCell = null;
                    e.Cancel = true;
                }
                return;
            }
            var before = new BeforeCellUpdateEventArgs(cell, text);
            BeforeCellUpdate?.Invoke(this, before);
            pendingRestore = before.Cancel;
        }

        private void View_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            UltraGridCell cell = pendingCell;
            pendingCell = null;
            if (cell == null) return;
            if (pendingRestore) cell.Row.DataRow[cell.Key] = pendingOriginal;
            else AfterCellUpdate?.Invoke(this, new CellEventArgs(cell));
        }

        private void View_DataError(object sender, DataGridViewDataErrorEventArgs e)
        {
            pendingCell = null;
            e.ThrowException = false;
            if (RaiseDataError(new CellDataErrorEventArgs(e.Exception?.Message ?? "Invalid value"))) view.CancelEdit();
            else e.Cancel = true;
        }

        // Returns true when the original value is to be restored.
        private bool RaiseDataError(CellDataErrorEventArgs args)
        {
            CellDataError?.Invoke(this, args);
            if (args.RaiseErrorEvent) MessageBox.Show(this, args.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
            return args.RestoreOriginalValue;
        }

        private void View_EditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            UltraCombo combo = GridCell(view.CurrentCell.RowIndex, view.CurrentCell.ColumnIndex)?.EditorComponentResolved as UltraCombo;
            e.Control.ImeMode = combo != null ? combo.ImeMode : ImeMode;
            if (e.Control is TextBox box)
            {
                box.MaxLength = combo != null && combo.MaxLength > 0 ? combo.MaxLength : 32767;
                box.DoubleClick -= Editor_DoubleClick;
                box.DoubleClick += Editor_DoubleClick;
            }
        }

        // The combo is the cell's editor, so a double click in the editor is the combo's.
        private void Editor_DoubleClick(object sender, EventArgs e)
        {
            (ActiveCell?.EditorComponentResolved as UltraCombo)?.RaiseDoubleClick(e);
        }

        private void View_CellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left || e.RowIndex < 0 || e.ColumnIndex < 0) return;
            UltraGridCell cell = GridCell(e.RowIndex, e.ColumnIndex);
            if (cell?.EditorComponentResolved is UltraCombo && e.X >= view.Columns[e.ColumnIndex].Width - ButtonWidth)
                DropDown(cell);
            else
                PerformAction(UltraGridAction.EnterEditMode);
        }

        internal bool ProcessKey(Keys keyData)
        {
            var args = new KeyEventArgs(keyData);
            OnKeyDown(args);
            if (args.Handled) return true;
            if (keyData == Keys.F4 || keyData == (Keys.Alt | Keys.Down))
            {
                UltraGridCell cell = ActiveCell;
                if (cell?.EditorComponentResolved is UltraCombo)
                {
                    DropDown(cell);
                    return true;
                }
            }
            return false;
        }

        // ---- appearance ----

        private void View_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (boundView == null || e.RowIndex < 0 || e.RowIndex >= boundView.Count || e.ColumnIndex < 0) return;
            UltraGridRow row;
            if (!rows.TryGetValue(boundView[e.RowIndex].Row, out row)) return;
            UltraGridCell cell = row.Cells.Find(view.Columns[e.ColumnIndex].DataPropertyName);
            if (cell == null || !cell.HasAppearance) return;
            // Only the cell's own BackColor and ForeColor reach the screen here; the real grid
            // also merges row, band and override appearances and draws gradients, borders and text
            // trimming.
            if (!cell.Appearance.BackColor.IsEmpty) e.CellStyle.BackColor = cell.Appearance.BackColor;
            if (!cell.Appearance.ForeColor.IsEmpty) e.CellStyle.ForeColor = cell.Appearance.ForeColor;
        }

        private void View_CellPainting(object sender, DataGridViewCellPaintingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            if (!(FindColumn(view.Columns[e.ColumnIndex].DataPropertyName)?.EditorComponent is UltraCombo)) return;
            e.Paint(e.CellBounds, DataGridViewPaintParts.All);
            var button = new Rectangle(e.CellBounds.Right - ButtonWidth - 1, e.CellBounds.Top + 1, ButtonWidth, e.CellBounds.Height - 3);
            ControlPaint.DrawComboButton(e.Graphics, button, ButtonState.Normal);
            e.Handled = true;
        }

        // ---- value list ----

        internal void DropDown(UltraGridCell cell)
        {
            var combo = cell.EditorComponentResolved as UltraCombo;
            if (combo == null) return;
            combo.ListOwner = cell;
            var args = new CancelableCellEventArgs(cell);
            BeforeCellListDropDown?.Invoke(this, args);
            if (!args.Cancel && !IsListShown(cell)) ShowList(cell);
        }

        internal bool IsListShown(UltraGridCell cell)
        {
            return dropDown != null && dropDown.Visible && dropCell == cell;
        }

        internal void CloseList()
        {
            dropDown?.Close();
        }

        internal void ShowList(UltraGridCell cell)
        {
            var combo = cell.EditorComponentResolved as UltraCombo;
            DataGridViewCell target = ViewCell(cell);
            if (combo == null || target == null) return;
            if (dropDown == null)
            {
                dropList = new ListBox { BorderStyle = BorderStyle.None, IntegralHeight = false };
                dropList.MouseClick += (s, e) => PickFromList();
                dropList.KeyDown += (s, e) =>
                {
                    if (e.KeyCode == Keys.Enter) PickFromList();
                    else if (e.KeyCode == Keys.Escape) CloseList();
                };
                dropDown = new ToolStripDropDown { AutoSize = false, Padding = Padding.Empty };
                dropDown.Items.Add(new ToolStripControlHost(dropList) { AutoSize = false, Margin = Padding.Empty, Padding = Padding.Empty });
            }
            dropCell = cell;
            dropValues = new List<object>();
            dropList.Font = Font;
            dropList.Items.Clear();
            foreach (KeyValuePair<string, object> item in combo.ListItems())
            {
                // The list shows one display text per row; the real UltraCombo drops down a
                // multi-column grid of its bound table.
                dropList.Items.Add(item.Key);
                dropValues.Add(item.Value);
            }
            Rectangle bounds = view.GetCellDisplayRectangle(target.ColumnIndex, target.RowIndex, false);
            int width = combo.ListWidth > 0 ? combo.ListWidth : bounds.Width;
            int height = Math.Max(1, Math.Min(dropList.Items.Count, combo.MaxDropDownItems)) * dropList.ItemHeight + 4;
            dropDown.Items[0].Size = new Size(width, height);
            dropDown.Size = new Size(width + 2, height + 2);
            dropDown.Show(view, new Point(bounds.Left, bounds.Bottom));
            dropList.Focus();
        }

        private void PickFromList()
        {
            int index = dropList.SelectedIndex;
            UltraGridCell cell = dropCell;
            CloseList();
            if (index < 0 || cell == null) return;
            object value = dropValues[index];
            if (IsInEditMode(cell))
            {
                view.EditingControl.Text = Convert.ToString(value);
                view.NotifyCurrentCellDirty(true);
                view.EditingControl.Focus();
            }
            else
            {
                cell.Value = value;
            }
        }

        // The inner grid hands every key (its own and its editor's) to the UltraGrid's KeyDown first.
        private sealed class GridView : DataGridView
        {
            private readonly UltraGrid owner;

            public GridView(UltraGrid owner)
            {
                this.owner = owner;
            }

            protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
            {
                const int WM_KEYDOWN = 0x100, WM_SYSKEYDOWN = 0x104;
                if ((msg.Msg == WM_KEYDOWN || msg.Msg == WM_SYSKEYDOWN) && owner.ProcessKey(keyData)) return true;
                return base.ProcessCmdKey(ref msg, keyData);
            }
        }
    }
}
