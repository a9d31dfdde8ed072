// Stand-in for the parts of an ElTabelle sheet that the code reaches through it: cells, columns,
// rows, header cells and their collections. Each is a view on the sheet's inner DataGridView.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle.Editors;

namespace GrapeCity.Win.ElTabelle
{
    // What a cell, column or row keeps besides what the DataGridView shows.
    internal class PartState
    {
        public GridEditor Editor;
        public bool Enabled = true;
        public bool? CellEnabled;       // a cell's own Enabled (null: its column's and row's)
        public bool CanActivate = true;
        public bool Lock;
        public bool Hidden;
        public string DataField = "";
        public string Key = "";
        public AlignVertical AlignVertical = AlignVertical.Middle;
        public System.Data.DataRow DataRow;
        public BorderLine Border;
        public Borders Borders;
    }

    public class Cell
    {
        readonly Sheet sheet;
        internal Cell(Sheet sheet, int column, int row) { this.sheet = sheet; Column = column; Row = row; }

        public int Column { get; }
        public int Row { get; }
        internal DataGridViewCell Inner => sheet.grid.Rows[Row].Cells[Column];
        internal PartState State => sheet.CellState(Column, Row);

        // The active cell's check box tells a change of its value by the code too (CellNotify ValueChanged), as the screens recount on it.
        public object Value
        {
            get => sheet.GetValue(Column, Row);
            set
            {
                object old = sheet.GetValue(Column, Row);
                sheet.SetValue(Column, Row, value, true);
                if (Editor is CheckBoxEditor && sheet.ActivePosition.Equals(new Position(Column, Row)) && !Equals(old, sheet.GetValue(Column, Row)))
                    sheet.RaiseCellNotify(CellNotifyEvents.ValueChanged, new Position(Column, Row), EventArgs.Empty);
            }
        }
        public string Text { get => sheet.TextOf(Column, Row); set => Value = sheet.ValueOf(Column, Row, value); }
        public Color ForeColor { get => Inner.InheritedStyle.ForeColor; set => Inner.Style.ForeColor = value; }
        public Color BackColor { get => Inner.Style.BackColor; set => Inner.Style.BackColor = value; }
        public Font Font { get => Inner.Style.Font ?? sheet.Font; set => Inner.Style.Font = value; }
        public AlignHorizontal AlignHorizontal { get => Sheet.FromAlignment(Inner.Style.Alignment); set => Inner.Style.Alignment = Sheet.ToAlignment(value); }
        public GridEditor Editor { get => State.Editor ?? sheet.Columns[Column].Editor; set { State.Editor = value; sheet.ApplyEditor(Column, Row, value); } }
        // A disabled column or row disables its cells; a cell enabled or disabled since keeps its own setting.
        public bool Enabled
        {
            get => (Inner.Tag as PartState)?.CellEnabled ?? (sheet.Columns[Column].Enabled && sheet.Rows[Row].Enabled);
            set { State.CellEnabled = value; sheet.RefreshCell(Column, Row); }
        }

        // A column (row -1) or row (column -1) set Enabled: its cells follow it again.
        internal static void ForgetEnabled(Sheet sheet, int column, int row)
        {
            foreach (DataGridViewRow r in sheet.grid.Rows)
                if (row < 0 || r.Index == row)
                    foreach (DataGridViewCell c in r.Cells)
                        if ((column < 0 || c.ColumnIndex == column) && c.Tag is PartState state) state.CellEnabled = null;
        }
        public bool CanActivate { get => State.CanActivate; set => State.CanActivate = value; }
        public bool Lock { get => State.Lock; set => State.Lock = value; }
        public string Key => sheet.Columns[Column].Key;
        public bool Visible => !sheet.Columns[Column].Hidden && !sheet.Rows[Row].Hidden;

        public void SetBorder(BorderLine line, Borders borders) => sheet.SetBorder(new Range(Column, Row, Column, Row), line, borders);
    }

    public class Column
    {
        readonly Sheet sheet;
        internal Column(Sheet sheet, int index) { this.sheet = sheet; Index = index; }

        public int Index { get; }
        internal DataGridViewColumn Inner => sheet.grid.Columns[Index];
        internal PartState State => (PartState)Inner.Tag;

        public int Width { get => Inner.Width; set => Inner.Width = Math.Max(value, 2); }
        public bool Hidden { get => State.Hidden; set { State.Hidden = value; Inner.Visible = !value; } }
        public bool Visible { get => !Hidden; set => Hidden = !value; }
        public string DataField { get => State.DataField; set { State.DataField = value ?? ""; sheet.fieldsFromData = false; } }
        public string Key { get => State.Key; set => State.Key = value ?? ""; }
        public bool Enabled { get => State.Enabled; set { State.Enabled = value; Cell.ForgetEnabled(sheet, Index, -1); sheet.grid.InvalidateColumn(Index); } }
        public bool CanActivate { get => State.CanActivate; set => State.CanActivate = value; }
        public bool Lock { get => State.Lock; set => State.Lock = value; }
        public GridEditor Editor { get => State.Editor; set { State.Editor = value; sheet.ApplyColumnEditor(Index, value); } }
        public AlignHorizontal AlignHorizontal { get => Sheet.FromAlignment(Inner.DefaultCellStyle.Alignment); set => Inner.DefaultCellStyle.Alignment = Sheet.ToAlignment(value); }
        public AlignVertical AlignVertical { get => State.AlignVertical; set => State.AlignVertical = value; }
        public Font Font { get => Inner.DefaultCellStyle.Font ?? sheet.Font; set => Inner.DefaultCellStyle.Font = value; }
        public Color ForeColor { get => Inner.DefaultCellStyle.ForeColor; set => Inner.DefaultCellStyle.ForeColor = value; }
        public Color BackColor { get => Inner.DefaultCellStyle.BackColor; set => Inner.DefaultCellStyle.BackColor = value; }
        public ImeMode ImeMode { get; set; }
        public string Caption { get => sheet.ColumnHeaders[Index].Caption; set => sheet.ColumnHeaders[Index].Caption = value; }

        // The values of the whole column, top to bottom.
        public object[] ValueBlock
        {
            get { var values = new object[sheet.MaxRows]; for (int r = 0; r < values.Length; r++) values[r] = sheet.GetValue(Index, r); return values; }
            set { for (int r = 0; r < value.Length && r < sheet.MaxRows; r++) sheet.SetValue(Index, r, value[r], true); }
        }
    }

    public class Row
    {
        readonly Sheet sheet;
        internal Row(Sheet sheet, int index) { this.sheet = sheet; Index = index; }

        public int Index { get; }
        internal DataGridViewRow Inner => sheet.grid.Rows[Index];
        internal PartState State => sheet.RowState(Index);

        // Mono's text cells draw nothing where a line of kanji is taller than the cell, so a row keeps that height at least;
        // a column's own font counts too (one missing here comes as DejaVu Sans, whose digits stand taller than kanji).
        internal static int MinHeight(Sheet sheet)
        {
            int height = TextRenderer.MeasureText("漢", sheet.grid.Font).Height;
            foreach (DataGridViewColumn column in sheet.grid.Columns) if (column.DefaultCellStyle.Font != null) height = Math.Max(height, TextRenderer.MeasureText("漢0", column.DefaultCellStyle.Font).Height);
            return height + 4;
        }
        public int Height { get => Inner.Visible ? Inner.Height : 0; set { if (value <= 0) Inner.Visible = false; else { Inner.Height = Math.Max(value, MinHeight(sheet)); Inner.Visible = !State.Hidden; } } }
        public bool Hidden { get => State.Hidden; set { State.Hidden = value; Inner.Visible = !value; } }
        // A see-through colour leaves the row the sheet's own: it would reach the cell's edit box, a TextBox,
        // which takes no transparent colour under Mono.
        public Color BackColor { get => Inner.DefaultCellStyle.BackColor; set => Inner.DefaultCellStyle.BackColor = value.A < 255 ? Color.Empty : value; }
        public Color ForeColor { get => Inner.DefaultCellStyle.ForeColor; set => Inner.DefaultCellStyle.ForeColor = value; }
        public bool Enabled { get => State.Enabled; set { State.Enabled = value; Cell.ForgetEnabled(sheet, -1, Index); sheet.grid.InvalidateRow(Index); } }
        public bool Lock { get => State.Lock; set => State.Lock = value; }
        public GridEditor Editor { get => State.Editor; set { State.Editor = value; for (int c = 0; c < sheet.MaxColumns; c++) sheet.ApplyEditor(c, Index, value); } }
        public int MaxContentHeight => Inner.GetPreferredHeight(Index, DataGridViewAutoSizeRowMode.AllCells, true);
    }

    public class ColumnCollection : IEnumerable
    {
        readonly Sheet sheet;
        internal ColumnCollection(Sheet sheet) { this.sheet = sheet; }
        public Column this[int index] => new Column(sheet, index);
        public int Count => sheet.MaxColumns;
        public IEnumerator GetEnumerator() { for (int i = 0; i < Count; i++) yield return this[i]; }
    }

    public class RowCollection : IEnumerable
    {
        readonly Sheet sheet;
        internal RowCollection(Sheet sheet) { this.sheet = sheet; }
        public Row this[int index] => new Row(sheet, index);
        public int Count => sheet.MaxRows;
        public void SetAllRowsHeight(int height) { for (int i = 0; i < Count; i++) this[i].Height = height; sheet.grid.RowTemplate.Height = Math.Max(height, Row.MinHeight(sheet)); }
        public IEnumerator GetEnumerator() { for (int i = 0; i < Count; i++) yield return this[i]; }
    }

    // A cell of the column or row headers: (column, header row) or (header column, row).
    public class HeaderCell
    {
        readonly Headers owner;
        readonly int index, level;
        internal HeaderCell(Headers owner, int index, int level) { this.owner = owner; this.index = index; this.level = level; }

        public object Value { get => owner.Get(index, level); set => owner.Set(index, level, value); }
        public string Caption { get => Convert.ToString(Value) ?? ""; set => Value = value; }
        public Color BackColor { get => owner.BackColorOf(index); set => owner.SetBackColor(index, value); }
        public Size Size => owner.SizeOf(index, level);
    }

    // A header column (of the row headers) or header row (of the column headers).
    public class HeaderLine
    {
        readonly Headers owner;
        internal HeaderLine(Headers owner) { this.owner = owner; }
        public int Width { get => owner.Thickness; set => owner.Thickness = value; }
        public int Height { get => owner.Thickness; set => owner.Thickness = value; }
        public string CaptionFormat { get; set; }
        public bool HideSplitLine { get; set; }
    }

    public class Headers
    {
        readonly Sheet sheet;
        readonly bool columns;
        readonly Hashtable values = new Hashtable();
        internal Headers(Sheet sheet, bool columns) { this.sheet = sheet; this.columns = columns; }

        public HeaderCell this[int index] => new HeaderCell(this, index, 0);
        public HeaderCell this[int index, int level] => columns ? new HeaderCell(this, index, level) : new HeaderCell(this, level, index);
        public HeaderLine GetRow(int index) => new HeaderLine(this);
        public HeaderLine GetColumn(int index) => new HeaderLine(this);
        public DirectionMode AllowResize { get; set; }
        public DirectionMode HideSplitLine { get; set; }
        public bool Highlight { get; set; }
        public Color BackColor
        {
            get => columns ? sheet.grid.ColumnHeadersDefaultCellStyle.BackColor : sheet.grid.RowHeadersDefaultCellStyle.BackColor;
            set { if (columns) sheet.grid.ColumnHeadersDefaultCellStyle.BackColor = value; else sheet.grid.RowHeadersDefaultCellStyle.BackColor = value; }
        }

        // Joins header cells of one column (or row) into two cells.
        public void Merge(Range range) { }

        internal int Thickness
        {
            get => columns ? sheet.grid.ColumnHeadersHeight : sheet.grid.RowHeadersWidth;
            set
            {
                if (columns) { sheet.grid.ColumnHeadersVisible = value > 0; if (value > 3) sheet.grid.ColumnHeadersHeight = value; }
                else { sheet.grid.RowHeadersVisible = value > 0; if (value > 3) sheet.grid.RowHeadersWidth = value; }
            }
        }

        // A caption never set is what the header shows (the column letter).
        internal object Get(int index, int level) =>
            values[index + "," + level] ?? (columns && level == 0 && index < sheet.grid.Columns.Count ? sheet.grid.Columns[index].HeaderText : null);

        internal void Set(int index, int level, object value)
        {
            values[index + "," + level] = value;
            sheet.ShowHeader(columns, index, Text(index));
        }

        // What the single header line of the inner grid shows: the captions of every level.
        internal string Text(int index)
        {
            string text = "";
            for (int level = 0; level < 4; level++)
            {
                string caption = Convert.ToString(values[index + "," + level]);
                if (!string.IsNullOrEmpty(caption) && caption != text) text = text.Length == 0 ? caption : text + "\n" + caption;
            }
            return text;
        }

        internal Color BackColorOf(int index)
        {
            DataGridViewCellStyle style = columns ? sheet.grid.Columns[index].HeaderCell.Style : sheet.grid.Rows[index].HeaderCell.Style;
            return style.BackColor.IsEmpty ? SystemColors.Control : style.BackColor;
        }

        internal void SetBackColor(int index, Color color)
        {
            if (columns) sheet.grid.Columns[index].HeaderCell.Style.BackColor = color;
            else sheet.grid.Rows[index].HeaderCell.Style.BackColor = color;
        }

        internal Size SizeOf(int index, int level) =>
            columns ? new Size(sheet.grid.Columns[index].Width, sheet.grid.ColumnHeadersHeight) : new Size(sheet.grid.RowHeadersWidth, sheet.grid.Rows[index].Height);
    }

    // The sheet's own key table: a key runs the listed KeyAction numbers.
    public class SheetShortcuts
    {
        internal readonly Hashtable map = new Hashtable();
        public void Add(Keys key, int[] actions) { map[key] = actions; }
    }

    // The print document of a sheet: printing is a no-op here.
    public class SheetDocument
    {
        public void Print() { }
    }
}
