// Stand-in for the event arguments and handlers of the ElTabelle sheet and multi-row sheet.
using System;

namespace GrapeCity.Win.ElTabelle
{
    public class BlockSelectedEventArgs : EventArgs { }

    public class CellNotifyEventArgs : EventArgs
    {
        public CellNotifyEventArgs(CellNotifyEvents name, Position position, EventArgs cellEvent) { Name = name; Position = position; CellEvent = cellEvent; }
        public CellNotifyEvents Name { get; }
        public Position Position { get; }
        // The editor's own event (e.g. an Editors.DropCloseEventArgs for DropCloseUp).
        public EventArgs CellEvent { get; }
    }

    public class ClickEventArgs : EventArgs
    {
        public ClickEventArgs(int column, int row) { Column = column; Row = row; }
        public ClickEventArgs(object column, object row) : this(Convert.ToInt32(column), Convert.ToInt32(row)) { }
        public int Column { get; }
        public int Row { get; }
    }

    public class ClippingDataEventArgs : EventArgs
    {
        public ClippingDataEventArgs(ClippingAction action) { ClippingAction = action; }
        public ClippingAction ClippingAction { get; }
        public bool Cancel { get; set; }
    }

    public class DataConfigColumnEventArgs : EventArgs
    {
        public DataConfigColumnEventArgs(int columnIndex) { ColumnIndex = columnIndex; }
        public int ColumnIndex { get; }
    }

    public class EnterEditEventArgs : EventArgs
    {
        public bool Cancel { get; set; }
    }

    public class EnteringCellEventArgs : EventArgs
    {
        public EnteringCellEventArgs(Position newPosition) { NewPosition = newPosition; }
        // A handler may set another position to send the focus there instead.
        public Position NewPosition { get; set; }
        public bool Cancel { get; set; }
    }

    public class LeaveCellEventArgs : EventArgs
    {
        public LeaveCellEventArgs(Position position, Position newPosition) { Position = position; NewPosition = newPosition; }
        public Position Position { get; }
        public Position NewPosition { get; }
        public bool Cancel { get; set; }
    }

    public class LeaveEditEventArgs : EventArgs
    {
        public LeaveEditEventArgs(Position position, MoveStatus moveStatus, bool cancel) { Position = position; MoveStatus = moveStatus; Cancel = cancel; }
        public Position Position { get; }
        public MoveStatus MoveStatus { get; }
        // A handler may keep the cell in edit mode.
        public bool Cancel { get; set; }
    }

    public class ResizedEventArgs : EventArgs
    {
        public ResizedEventArgs(int index) { Index = index; }
        public int Index { get; }
    }

    public class RowInsertedEventArgs : EventArgs
    {
        public RowInsertedEventArgs(int row, int span) { Row = row; Span = new LineSpan(row, span); }
        public int Row { get; }
        // The inserted lines: the first (Start) and how many.
        public LineSpan Span { get; }
    }

    public class LineSpan
    {
        public LineSpan(int start, int count) { Start = start; Count = count; }
        public int Start { get; }
        public int Count { get; }
    }

    public class ValueChangedEventArgs : EventArgs
    {
        public ValueChangedEventArgs(Range range) { Range = range; }
        public ValueChangedEventArgs(object range) : this((Range)range) { }
        public Range Range { get; }
    }

    public delegate void CellNotifyEventHandler(object sender, CellNotifyEventArgs e);
    public delegate void ClickEventHandler(object sender, ClickEventArgs e);
    public delegate void ClippingDataEventHandler(object sender, ClippingDataEventArgs e);
    public delegate void DataConfigColumnEventHandler(object sender, DataConfigColumnEventArgs e);
    public delegate void EnterEditEventHandler(object sender, EnterEditEventArgs e);
    public delegate void EnteringCellEventHandler(object sender, EnteringCellEventArgs e);
    public delegate void LeaveCellEventHandler(object sender, LeaveCellEventArgs e);
    public delegate void LeaveEditEventHandler(object sender, LeaveEditEventArgs e);
    public delegate void ResizedEventHandler(object sender, ResizedEventArgs e);
    public delegate void RowInsertedEventHandler(object sender, RowInsertedEventArgs e);
    public delegate void ValueChangedEventHandler(object sender, ValueChangedEventArgs e);
    public delegate void BlockSelectedEventHandler(object sender, BlockSelectedEventArgs e);
}
