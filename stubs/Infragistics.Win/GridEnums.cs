// Stand-in for the Infragistics grid library (Infragistics.Win.UltraWinGrid): not the real library.
// In every enum that a property holds, 0 means "not set".
namespace Infragistics.Win.UltraWinGrid
{
    public enum Activation
    {
        Disabled = 1
    }

    public enum AllowColMoving
    {
        NotAllowed = 1
    }

    public enum AllowColSizing
    {
        None = 1
    }

    public enum AllowColSwapping
    {
        NotAllowed = 1
    }

    public enum AutoFitStyle
    {
        ExtendLastColumn = 1
    }

    public enum CellClickAction
    {
        EditAndSelectText = 1
    }

    public enum FixedRowIndicator
    {
        None = 1
    }

    public enum FixedRowSortOrder
    {
        Sorted = 1
    }

    /// <summary>
    /// The library's HeaderClickAction also has Default, SortSingle and external sorting modes;
    /// this stub keeps only SortMulti and Select.
    /// </summary>
    public enum HeaderClickAction
    {
        SortMulti = 1,
        Select
    }

    public enum MergedCellContentArea
    {
        VisibleRect = 1
    }

    public enum ScrollBounds
    {
        ScrollToFill = 1
    }

    public enum ScrollStyle
    {
        Immediate = 1
    }

    public enum ViewStyleBand
    {
        OutlookGroupBy = 1
    }

    public enum UltraGridAction
    {
        AboveCell = 1,
        BelowCell,
        EnterEditMode,
        ExitEditMode,
        SelectSelectedRows
    }
}
