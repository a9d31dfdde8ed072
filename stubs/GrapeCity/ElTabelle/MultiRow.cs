// Stand-in for the ElTabelle multi-row sheet: records (MRows) whose cells are named by a TemplateData.
// Here a record is one line of an inner Sheet, and a template cell is one of its columns
// (MPosition(mrow, column, 0)); each cell name is also the data column it shows.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle.Editors;

namespace GrapeCity.Win.ElTabelle
{
    public enum MKeyAction { Down, Up, Right, Left }

    [Serializable]
    public class MPosition
    {
        public MPosition(int mRow, int column, int row) { MRow = mRow; Column = column; Row = row; }
        public int MRow { get; }
        public int Column { get; }
        public int Row { get; }
        public override bool Equals(object obj) => obj is MPosition p && p.MRow == MRow && p.Column == Column && p.Row == Row;
        public override int GetHashCode() => MRow * 65599 + Column;
    }

    public class MCell
    {
        readonly MultiRowSheet owner;
        readonly Cell cell;
        internal MCell(MultiRowSheet owner, Cell cell) { this.owner = owner; this.cell = cell; }
        public object Value { get => cell.Value; set => cell.Value = value; }
        public string Text { get => cell.Text; set => cell.Text = value; }
        public bool Enabled { get => cell.Enabled; set => cell.Enabled = value; }
        public Color BackColor { get => cell.BackColor; set => cell.BackColor = value; }
        public GridEditor Editor { get => cell.Editor; set => cell.Editor = value; }
        public string Key => owner.sheet.Columns[cell.Column].DataField;
    }

    public class MRow
    {
        readonly Row row;
        internal MRow(Row row) { this.row = row; }
        public bool Hidden { get => row.Hidden; set => row.Hidden = value; }
        public Color BackColor { get => row.BackColor; set => row.BackColor = value; }
    }

    public class MHeaderCell
    {
        readonly Sheet sheet;
        readonly int mRow;
        internal MHeaderCell(Sheet sheet, int mRow) { this.sheet = sheet; this.mRow = mRow; }
        public object Caption { get => sheet.RowHeaders[0, mRow].Value; set => sheet.RowHeaders[0, mRow].Value = value; }
    }

    public class MHeaders
    {
        readonly Sheet sheet;
        internal MHeaders(Sheet sheet) { this.sheet = sheet; }
        /// <summary>
        /// This stub ignores the column and row arguments, so every call reaches the same single
        /// row-header caption of record mRow; ElTabelle picks a header cell by all three.
        /// </summary>
        public MHeaderCell this[int mRow, int column, int row] => new MHeaderCell(sheet, mRow);
        public int MaxMHeaders { get; set; } = 1;
        public int MaxMFooters { get; set; }
        public DirectionMode AllowResize { get; set; }
        public DirectionMode HideSplitLine { get; set; }
        public bool Highlight { get; set; }
    }

    public class MClickEventArgs : EventArgs
    {
        public MClickEventArgs(MPosition position) { Position = position; }
        public MPosition Position { get; }
    }

    public class MCellNotifyEventArgs : EventArgs
    {
        public MCellNotifyEventArgs(CellNotifyEvents name, MPosition position) { Name = name; Position = position; }
        public CellNotifyEvents Name { get; }
        public MPosition Position { get; }
    }

    public class MEnteringCellEventArgs : EventArgs
    {
        public MEnteringCellEventArgs(MPosition newPosition) { NewPosition = newPosition; }
        public MPosition NewPosition { get; set; }
    }

    public class MLeaveCellEventArgs : EventArgs
    {
        public MLeaveCellEventArgs(MPosition position, MPosition newPosition) { Position = position; NewPosition = newPosition; }
        public MPosition Position { get; }
        // A handler may set another position to send the focus there instead.
        public MPosition NewPosition { get; set; }
    }

    public delegate void MClickEventHandler(object sender, MClickEventArgs e);
    public delegate void MCellNotifyEventHandler(object sender, MCellNotifyEventArgs e);
    public delegate void MEnteringCellEventHandler(object sender, MEnteringCellEventArgs e);
    public delegate void MLeaveCellEventHandler(object sender, MLeaveCellEventArgs e);

    public class MultiRowSheet : Control, ISupportInitialize
    {
        internal readonly Sheet sheet = new Sheet { Dock = DockStyle.Fill };
        TemplateData data;

        public MultiRowSheet()
        {
            Controls.Add(sheet);
            sheet.SelectionType = SelectionType.SingleCell;
            RowHeaders = new MHeaders(sheet);
            ColumnHeaders = new MHeaders(sheet);
            RowFooters = new MHeaders(sheet);
            sheet.CellClick += (s, e) => CellClick?.Invoke(this, new MClickEventArgs(new MPosition(e.Row, e.Column, 0)));
            sheet.grid.RowHeaderMouseClick += (s, e) => RowHeaderClick?.Invoke(this, new MClickEventArgs(new MPosition(e.RowIndex, 0, 0)));
            sheet.CellNotify += (s, e) => CellNotify?.Invoke(this, new MCellNotifyEventArgs(e.Name, ToM(e.Position)));
            sheet.LeaveCell += (s, e) =>
            {
                var args = new MLeaveCellEventArgs(ToM(e.Position), ToM(e.NewPosition));
                LeaveCell?.Invoke(this, args);
                if (!args.NewPosition.Equals(ToM(e.NewPosition))) { e.Cancel = true; BeginMove(args.NewPosition); }
            };
            sheet.EnteringCell += (s, e) =>
            {
                var args = new MEnteringCellEventArgs(ToM(e.NewPosition));
                EnteringCell?.Invoke(this, args);
                e.NewPosition = ToSheet(args.NewPosition);
            };
            sheet.KeyDown += (s, e) => OnKeyDown(e);
        }

        public event MClickEventHandler CellClick;
        public event MClickEventHandler RowHeaderClick;
        public event MCellNotifyEventHandler CellNotify;
        public event MEnteringCellEventHandler EnteringCell;
        public event MLeaveCellEventHandler LeaveCell;

        static MPosition ToM(Position p) => new MPosition(p.Row, p.Column, 0);
        static Position ToSheet(MPosition p) => new Position(p.Column, p.MRow);

        void BeginMove(MPosition p)
        {
            if (IsHandleCreated) BeginInvoke((Action)(() => ActivePosition = p));
            else ActivePosition = p;
        }

        public MCell this[int mRow, string name] => new MCell(this, sheet[ColumnOf(name), mRow]);
        /// <summary>
        /// This stub ignores the row argument, because it keeps each record on one line of the
        /// inner sheet; in ElTabelle that argument picks a row within the record's template.
        /// </summary>
        public MCell this[int mRow, int column, int row] => new MCell(this, sheet[column, mRow]);
        public MCell this[MPosition position] => new MCell(this, sheet[position.Column, position.MRow]);
        public MCell this[object mRow, string name] => this[Convert.ToInt32(mRow), name];

        int ColumnOf(string name)
        {
            for (int i = 0; i < sheet.MaxColumns; i++) if (string.Equals(sheet.Columns[i].DataField, name, StringComparison.OrdinalIgnoreCase)) return i;
            throw new ArgumentException("No cell named " + name);
        }

        public MRow GetMRow(int mRow) => new MRow(sheet.Rows[mRow]);
        public int MaxMRows { get => sheet.MaxRows; set => sheet.MaxRows = value; }
        public MHeaders RowHeaders { get; }
        public MHeaders ColumnHeaders { get; }
        public MHeaders RowFooters { get; }

        public MPosition ActivePosition { get => ToM(sheet.ActivePosition); set => sheet.ActivePosition = ToSheet(value); }
        public MCell ActiveCell { get { Position p = sheet.ActivePosition; return p.Row < 0 ? null : new MCell(this, sheet[p]); } }

        public int GetColumnWidth(int column) => sheet.Columns[column].Hidden ? 0 : sheet.Columns[column].Width;
        public void SetColumnWidth(int column, int width) { if (width <= 0) sheet.Columns[column].Hidden = true; else { sheet.Columns[column].Hidden = false; sheet.Columns[column].Width = width; } }

        public void KeyAction(MKeyAction action)
        {
            sheet.grid.EndEdit();
            Position p = sheet.ActivePosition;
            if (p.Row < 0) return;
            int row = p.Row + (action == MKeyAction.Down ? 1 : action == MKeyAction.Up ? -1 : 0);
            int column = p.Column + (action == MKeyAction.Right ? 1 : action == MKeyAction.Left ? -1 : 0);
            sheet.MoveTo(new Position(column, row), false);
        }

        // The record layout: one cell (column) per template cell name.
        public TemplateData Data
        {
            get => data;
            set
            {
                data = value;
                if (value?.CellNames == null) return;
                sheet.MaxColumns = value.CellNames.Length;
                for (int i = 0; i < value.CellNames.Length; i++)
                {
                    sheet.Columns[i].DataField = value.CellNames[i];
                    sheet.ColumnHeaders[i].Caption = value.Captions != null && i < value.Captions.Length ? value.Captions[i] : value.CellNames[i];
                    if (value.Widths != null && i < value.Widths.Length) sheet.Columns[i].Width = value.Widths[i];
                    if (value.Editors != null && i < value.Editors.Length && value.Editors[i] != null) sheet.Columns[i].Editor = value.Editors[i];
                }
            }
        }

        public object DataSource { get => sheet.DataSource; set => sheet.DataSource = value; }
        public string DataMember { get => sheet.DataMember; set => sheet.DataMember = value; }
        public void UpdateData() => sheet.UpdateData();

        public EditType EditType { get => sheet.EditType; set => sheet.EditType = value; }
        public bool Redraw { get => sheet.Redraw; set => sheet.Redraw = value; }
        public ScrollBars ScrollBars { get => sheet.ScrollBars; set => sheet.ScrollBars = value; }
        public SelectionType SelectionType { get => sheet.SelectionType; set => sheet.SelectionType = value; }
        public SelectableArea SelectableArea { get => sheet.SelectableArea; set => sheet.SelectableArea = value; }
        public Color GrayAreaColor { get => sheet.GrayAreaColor; set => sheet.GrayAreaColor = value; }
        public bool ExitOnArrows { get; set; }
        public MViewMode ViewMode { get; set; }
        public BorderLine ActiveBorder { get; set; }
        public BorderStyle BorderStyle { get; set; }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
