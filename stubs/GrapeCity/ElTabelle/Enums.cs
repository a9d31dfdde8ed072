// Stand-in for the enumerations of the GrapeCity ElTabelle grid: only the members this code names
// (numbers where the code casts one: KeyAction 16, DataTransferMode 2, BlocksType 0 and 2,
// CellNotifyEvents 11 for CheckChanged).
using System;

namespace GrapeCity.Win.ElTabelle
{
    public enum AlignHorizontal { General = -1, Left = 0, Center = 1, Right = 2 }

    public enum AlignVertical { Top = 0, Middle = 1, Bottom = 2 }

    // Where PlaceCell brings the cell (Focus: into view).
    public enum CellLocation { Focus }

    // 0 and 2 are cast by the callers: 0 for cell blocks, 2 for row blocks.
    public enum BlocksType
    {
        Cell = 0, Cells = 1, Rows = 2, Row = 3, InnerRows = 4, Body = 5, Columns = 6, ColumnHeader = 7,
        RowHeader = 8, All = 9, Full = 10, Selection = 11, Clip = 12
    }

    public enum BorderLineStyle { None, Thin, Hair, DoubleLine, MediumGray, Solid }

    [Flags]
    public enum Borders
    {
        None = 0, Left = 1, Top = 2, Right = 4, Bottom = 8, Horizontal = 16, Vertical = 32,
        All = Left | Top | Right | Bottom | Horizontal | Vertical, AllBorder = All
    }

    public enum CellNotifyEvents
    {
        CellClick, CellDoubleClick, CellKeyDown, CellMouseDown, CellMouseEnter, CellMouseMove, CellMouseUp,
        CellTextChanged, CellValueChanged, CheckBoxCheckStateChanged, CheckChanged = 11, DropClose, DropCloseUp,
        EditingControlKeyDown, EditingControlKeyUp, EditingControlShowing, SelectedIndexChanged, ValueChanged
    }

    public enum ClippingAction { Copy, Cut, Paste }

    public enum DataBindingMode { Initialize, DataBinding, Bound, Synchronous, Fixed, Unfixed }

    // 2 is cast by a caller for the same copy as ValueAndFormatWithoutLock.
    public enum DataTransferMode { Value = 0, Values = 1, ValueAndFormatWithoutLock = 2, Delete = 3 }

    public enum DirectionMode { None, Horizontal, Vertical, Both }

    public enum EditType
    {
        Default, Normal, NormalCell, General, Editable, Formatted, Individual, Add, Check, Hidden, Hyperlink,
        LookupMode, None, NotAllowEdit, ReadOnly, ReadOnlyMode, RichText, View
    }

    public enum GridLineStyle { None, Default, Thin, All }

    // Enter (12) and ExitEdit (16) are the numbers the callers pass to ShortCuts.Add and KeyAction.
    public enum KeyAction { CellAll = 1, Enter = 12, ExitEdit = 16 }

    public enum MoveStatus { PositionChanged, Down }

    public enum MViewMode { Grid, Control }

    public enum RangeStyle { DefaultRangeStyle, Cells, Block, Rows, AddNew }

    public enum ScrollBarStyle { None, Flat }

    public enum ScrollOnThumbTrack { Disabled, Yes, Both }

    public enum SelectableArea { DataArea, EditCell, ValueArea }

    public enum SelectionType { None, SingleCell, PartialColumn, RowRange }

    public enum SortOrder { Ascending, Descending }

    public enum TabStyle { Flat, HotTrack, Netscape, NormalNoTabs, Office2003, Office2007, PropertyPage, TabStrip3D }

    public enum UIAction { ActivatePosition, ActiveCell, BlockSelect, CurrentCell, SelectAll, SelectCell, SetActive }

    public enum ViewMode { EditModeEasy, Print }

    public enum VisualStyle { DefaultReadOnly, Office2003 }
}

// Imported by callers; no type of them is called.
namespace GrapeCity.Win.ElTabelle.Forms
{
    internal static class Placeholder { }
}

namespace GrapeCity.Win.ElTabelle.DataModels
{
    internal static class Placeholder { }
}
