// Stand-in for the Infragistics grid library (Infragistics.Win.UltraWinGrid): not the real library.
// Event arguments and handlers of the grid's cell events.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
    public delegate void CellEventHandler(object sender, CellEventArgs e);
    public delegate void CancelableCellEventHandler(object sender, CancelableCellEventArgs e);
    public delegate void BeforeCellUpdateEventHandler(object sender, BeforeCellUpdateEventArgs e);
    public delegate void CellDataErrorEventHandler(object sender, CellDataErrorEventArgs e);

    public class CellEventArgs : EventArgs
    {
        public CellEventArgs(UltraGridCell cell)
        {
            Cell = cell;
        }

        public UltraGridCell Cell { get; }
    }

    public class CancelableCellEventArgs : CancelEventArgs
    {
        public CancelableCellEventArgs(UltraGridCell cell)
        {
            Cell = cell;
        }

        public UltraGridCell Cell { get; }
    }

    public class BeforeCellUpdateEventArgs : CancelableCellEventArgs
    {
        public BeforeCellUpdateEventArgs(UltraGridCell cell, object newValue) : base(cell)
        {
            NewValue = newValue;
        }

        public object NewValue { get; }
    }

    // Raised when an edited value fails the column's RegexPattern or cannot be stored.
    // RaiseErrorEvent shows the error in a message box; RestoreOriginalValue puts the old value
    // back and ends the edit, otherwise the cell stays in edit mode.
    public class CellDataErrorEventArgs : EventArgs
    {
        public CellDataErrorEventArgs(string message)
        {
            Message = message;
        }

        internal string Message { get; }
        public bool RaiseErrorEvent { get; set; } = true;
        public bool RestoreOriginalValue { get; set; }
    }
}
