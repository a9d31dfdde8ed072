// Stand-in for the ElTabelle Sheet: a grid of MaxColumns x MaxRows cells with headers, blocks,
// sorting, borders, editors and binding to a DataTable, shown and edited by a DataGridView inside.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle.Editors;

namespace GrapeCity.Win.ElTabelle
{
    /// <summary>
    /// Imitates a spreadsheet-style sheet control built on a DataGridView child (InnerGrid) that
    /// holds the cell values and styles. PartState objects kept in the Tag of cells, columns and
    /// rows hold editors, enabled and lock flags, borders and bound DataRows. Grid events become
    /// the sheet's own events: OnCurrentCellChanged raises LeaveCell, EnteringCell and EnteredCell,
    /// the edit handlers raise EnterEdit and LeaveEdit, and ChangedByUser writes a user's edit
    /// through to its DataRow before raising ValueChanged and CellNotify. The suppress counter is
    /// raised around the sheet's own changes and quiet moves, so the grid's change, selection and
    /// move handlers raise nothing for them. Binding to a DataView, DataTable or DataSet fills the
    /// rows through LoadRow and reloads them on the view's ListChanged, except while the sheet
    /// itself is writing (writingData).
    /// </summary>
    public class Sheet : Control, ISupportInitialize
    {
        // The DataGridView that shows the cells; it also keeps their values and styles.
        internal sealed class InnerGrid : DataGridView
        {
            readonly Sheet sheet;
            public InnerGrid(Sheet sheet) { this.sheet = sheet; }
            protected override bool ProcessCmdKey(ref Message msg, Keys keyData) =>
                sheet.ProcessSheetKey(keyData) || base.ProcessCmdKey(ref msg, keyData);
        }

        internal readonly InnerGrid grid;
        int maxRows, maxColumns;
        int suppress;           // > 0 while the sheet itself changes cells or moves the focus
        bool editing, pendingChange;
        bool entering;          // while EnterEdit runs: the edit is starting already
        object editStart;       // the value of the cell being edited, as the edit began
        Position lastPosition = Position.Empty;
        Position leaving;       // the cell being left, while LeaveCell and EnteringCell run
        object dataSource;
        string dataMember = "";
        DataView view;
        bool writingData;
        internal bool fieldsFromData;   // the columns' DataFields came from the last bound table
        SheetData data;
        EditType editType = EditType.Default;
        SelectionType selectionType = SelectionType.PartialColumn;
        Range cellRange;

        public Sheet()
        {
            grid = new InnerGrid(this)
            {
                Dock = DockStyle.Fill,
                AllowUserToAddRows = false,
                AllowUserToDeleteRows = false,
                AllowUserToOrderColumns = false,
                RowHeadersWidth = 24,
                EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2,
                SelectionMode = DataGridViewSelectionMode.CellSelect,
                BackgroundColor = SystemColors.Window,
            };
            grid.DefaultCellStyle.ForeColor = SystemColors.WindowText;
            grid.CellBeginEdit += OnCellBeginEdit;
            grid.CellValidating += OnCellValidating;
            grid.CellEndEdit += OnCellEndEdit;
            grid.CellValueChanged += OnCellValueChanged;
            grid.CurrentCellDirtyStateChanged += (s, e) => { if (grid.CurrentCell is DataGridViewCheckBoxCell) grid.EndEdit(); };
            grid.CellContentClick += (s, e) => { if (e.RowIndex >= 0 && e.ColumnIndex >= 0) OnCheckClick(grid.Rows[e.RowIndex].Cells[e.ColumnIndex]); };
            grid.CurrentCellChanged += OnCurrentCellChanged;
            grid.CellClick += (s, e) => { if (e.RowIndex >= 0 && e.ColumnIndex >= 0) OnCellClick(new ClickEventArgs(e.ColumnIndex, e.RowIndex)); };
            grid.CellDoubleClick += (s, e) => { if (e.RowIndex >= 0 && e.ColumnIndex >= 0) CellDoubleClick?.Invoke(this, new ClickEventArgs(e.ColumnIndex, e.RowIndex)); };
            grid.SelectionChanged += (s, e) => { if (suppress == 0) BlockSelected?.Invoke(this, new BlockSelectedEventArgs()); };
            grid.ColumnWidthChanged += (s, e) => ColumnWidthChanged?.Invoke(this, new ResizedEventArgs(e.Column.Index));
            grid.RowHeightChanged += (s, e) => RowHeightChanged?.Invoke(this, new ResizedEventArgs(e.Row.Index));
            grid.KeyDown += (s, e) => OnKeyDown(e);
            grid.KeyUp += (s, e) => OnKeyUp(e);
            grid.Click += (s, e) => OnClick(e);
            grid.CellFormatting += OnCellFormatting;
            grid.CellPainting += OnCellPainting;
            grid.DataError += (s, e) => e.ThrowException = false;
            Controls.Add(grid);
            ColumnHeaders = new Headers(this, true);
            RowHeaders = new Headers(this, false);
            Columns = new ColumnCollection(this);
            Rows = new RowCollection(this);
            ShortCuts = new SheetShortcuts();
            Document = new SheetDocument();
            Size = new Size(200, 100);
        }

        /// The sheet counts as focused while its grid has the focus (the screens test Focused before a key action).
        public override bool Focused => base.Focused || grid.Focused;
        public event ClickEventHandler CellClick;
        public event ClickEventHandler CellDoubleClick;
        public event CellNotifyEventHandler CellNotify;
        public event BlockSelectedEventHandler BlockSelected;
        public event ResizedEventHandler ColumnWidthChanged;
        public event ResizedEventHandler RowHeightChanged;
        public event EnteringCellEventHandler EnteringCell;
        public event EventHandler EnteredCell;
        public event LeaveCellEventHandler LeaveCell;
        public event EnterEditEventHandler EnterEdit;
        public event LeaveEditEventHandler LeaveEdit;
        public event ValueChangedEventHandler ValueChanged;
        public event DataConfigColumnEventHandler DataConfigColumn;
        public event RowInsertedEventHandler RowInserted;
        public event ClippingDataEventHandler ClippingData;

        public ColumnCollection Columns { get; }
        public RowCollection Rows { get; }
        public Headers ColumnHeaders { get; }
        public Headers RowHeaders { get; }
        public SheetShortcuts ShortCuts { get; }
        public SheetDocument Document { get; }

        public Cell this[int column, int row] => new Cell(this, column, row);
        public Cell this[Position position] => this[position.Column, position.Row];
        public Cell this[object column, object row] => this[Convert.ToInt32(column), Convert.ToInt32(row)];
        public Cell Cells(int column, int row) => this[column, row];

        public int MaxColumns
        {
            get => maxColumns;
            set
            {
                suppress++;
                try
                {
                    while (grid.Columns.Count > value) grid.Columns.RemoveAt(grid.Columns.Count - 1);
                    while (grid.Columns.Count < value) grid.Columns.Add(NewColumn(grid.Columns.Count));
                    maxColumns = value;
                    if (grid.RowCount != maxRows && maxColumns > 0) grid.RowCount = maxRows;
                }
                finally { suppress--; }
            }
        }

        public int MaxRows
        {
            get => maxRows;
            set
            {
                suppress++;
                try
                {
                    maxRows = Math.Max(value, 0);
                    if (maxColumns > 0) grid.RowCount = maxRows;
                }
                finally { suppress--; }
            }
        }

        DataGridViewColumn NewColumn(int index)
        {
            var column = new DataGridViewColumn(new DataGridViewTextBoxCell())
            {
                Tag = new PartState(),
                SortMode = DataGridViewColumnSortMode.NotSortable,
                HeaderText = Range.ColumnName(index),
                Width = 64,
            };
            return column;
        }

        internal PartState CellState(int column, int row)
        {
            DataGridViewCell cell = grid.Rows[row].Cells[column];
            if (!(cell.Tag is PartState state)) cell.Tag = state = new PartState();
            return state;
        }

        internal PartState RowState(int row)
        {
            DataGridViewRow r = grid.Rows[row];
            if (!(r.Tag is PartState state)) r.Tag = state = new PartState();
            return state;
        }

        // A check box cell keeps a bool for the grid to draw, but gives 1 or 0 (CheckState's number):
        // the screens cast it to CheckState, compare its text with "1" and take it with CBool/CInt.
        internal object GetValue(int column, int row)
        {
            DataGridViewCell cell = grid.Rows[row].Cells[column];
            return cell is DataGridViewCheckBoxCell && cell.Value is bool b ? (object)(b ? 1 : 0) : cell.Value;
        }

        // True, CheckState.Checked, 1 and "1" tick a check box cell.
        static object CheckValue(DataGridViewCell cell, object value)
        {
            if (!(cell is DataGridViewCheckBoxCell) || value == null || value == DBNull.Value || value is bool) return value;
            if (value is string s) return s == "1" || (bool.TryParse(s, out bool b) && b);
            return Convert.ToInt32(value) != 0;
        }

        // Sets a cell; a bound cell writes through to its DataRow.
        internal void SetValue(int column, int row, object value, bool writeThrough)
        {
            suppress++;
            try { DataGridViewCell cell = grid.Rows[row].Cells[column]; cell.Value = CheckValue(cell, value); }
            finally { suppress--; }
            if (writeThrough) WriteThrough(column, row);
        }

        void WriteThrough(int column, int row)
        {
            DataRow dataRow = RowState(row).DataRow;
            string field = Columns[column].DataField;
            if (dataRow == null || field.Length == 0 || !dataRow.Table.Columns.Contains(field) || dataRow.RowState == DataRowState.Deleted) return;
            object value = GetValue(column, row);
            Type type = dataRow.Table.Columns[field].DataType;
            object stored;
            if (value == null || value == DBNull.Value || (value is string s && s.Length == 0 && type != typeof(string))) stored = DBNull.Value;
            else
            {
                try { stored = type.IsInstanceOfType(value) ? value : Convert.ChangeType(value, type); }
                catch (Exception) { stored = DBNull.Value; }
            }
            if (Equals(dataRow[field], stored)) return;
            writingData = true;
            try { dataRow[field] = stored; }
            finally { writingData = false; }
        }

        // While LeaveCell and EnteringCell run, the active cell is still the one being left (the grid has moved already).
        public Position ActivePosition
        {
            get => leaving ?? GridPosition;
            set => MoveTo(value, false);
        }

        Position GridPosition { get { DataGridViewCell cell = grid.CurrentCell; return cell == null ? Position.Empty : new Position(cell.ColumnIndex, cell.RowIndex); } }

        public Cell ActiveCell { get { Position p = ActivePosition; return p.Row < 0 ? null : this[p]; } }
        public GridEditor CellEditor => ActiveCell?.Editor;

        public Position BottomRight
        {
            get
            {
                int top = Math.Max(grid.FirstDisplayedScrollingRowIndex, 0);
                int left = Math.Max(grid.FirstDisplayedScrollingColumnIndex, 0);
                return new Position(Math.Min(left + grid.DisplayedColumnCount(false), maxColumns) - 1, Math.Min(top + grid.DisplayedRowCount(false), maxRows) - 1);
            }
        }

        // The first cell shown at the top left.
        public Position TopLeft
        {
            get => new Position(Math.Max(grid.FirstDisplayedScrollingColumnIndex, 0), Math.Max(grid.FirstDisplayedScrollingRowIndex, 0));
            set
            {
                if (value.Row >= 0 && value.Row < maxRows && grid.Rows[value.Row].Visible) grid.FirstDisplayedScrollingRowIndex = value.Row;
                if (value.Column >= 0 && value.Column < maxColumns && grid.Columns[value.Column].Visible) grid.FirstDisplayedScrollingColumnIndex = value.Column;
            }
        }

        // Moves the focus; a quiet move (the sheet's own) raises no cell events. A handler of LeaveCell or
        // EnteringCell moves nothing here: the focus is on its way, steered by the event's arguments.
        internal void MoveTo(Position p, bool quiet)
        {
            if (leaving != null || p == null || p.Row < 0 || p.Column < 0 || p.Row >= maxRows || p.Column >= maxColumns) return;
            DataGridViewCell cell = grid.Rows[p.Row].Cells[p.Column];
            if (!cell.Visible) return;
            if (quiet) suppress++;
            try { grid.CurrentCell = cell; }
            catch (InvalidOperationException) { if (IsHandleCreated) BeginInvoke((Action)(() => MoveTo(p, quiet))); }
            finally { if (quiet) suppress--; }
            if (quiet) lastPosition = ActivePosition;
        }

        // A move of the focus by the user: LeaveCell, EnteringCell (which may send it elsewhere), EnteredCell.
        void OnCurrentCellChanged(object sender, EventArgs e)
        {
            Position now = GridPosition;
            if (suppress > 0) { lastPosition = now; return; }
            if (now.Row < 0 || leaving != null) return;
            var leave = new LeaveCellEventArgs(lastPosition, now);
            var entering = new EnteringCellEventArgs(now);
            bool hadFocus = grid.Focused;
            if (lastPosition.Row >= 0) leaving = lastPosition;
            try
            {
                if (leaving != null && !leaving.Equals(now)) LeaveCell?.Invoke(this, leave);
                if (!leave.Cancel) EnteringCell?.Invoke(this, entering);
            }
            finally { leaving = null; }
            // A message box shown by a handler leaves no control focused when it closes (Mono): the grid takes the focus back.
            if (hadFocus && !grid.Focused && FindForm() is Form form && !form.ContainsFocus) grid.Focus();
            if (leave.Cancel || entering.Cancel) { MoveTo(lastPosition, true); SelectCurrentLater(); return; }
            if (entering.NewPosition != null && !entering.NewPosition.Equals(now)) { MoveTo(entering.NewPosition, true); now = entering.NewPosition; SelectCurrentLater(); }
            lastPosition = now;
            EnteredCell?.Invoke(this, EventArgs.Empty);
        }

        // A click selects the clicked cell after the move: the cell the focus was sent to is selected again.
        void SelectCurrentLater()
        {
            if (!IsHandleCreated) return;
            BeginInvoke((Action)(() =>
            {
                DataGridViewCell cell = grid.CurrentCell;
                if (cell == null || cell.Selected) return;
                suppress++;
                try { grid.ClearSelection(); if (grid.SelectionMode == DataGridViewSelectionMode.FullRowSelect) cell.OwningRow.Selected = true; else cell.Selected = true; }
                finally { suppress--; }
            }));
        }

        protected virtual void OnCellClick(ClickEventArgs e)
        {
            CellClick?.Invoke(this, e);
            CellNotify?.Invoke(this, new CellNotifyEventArgs(CellNotifyEvents.CellClick, new Position(e.Column, e.Row), e));
        }

        // Raises a CellNotify of an editor (drop-down closed, check changed, ...).
        protected internal void RaiseCellNotify(CellNotifyEvents name, Position position, EventArgs cellEvent) =>
            CellNotify?.Invoke(this, new CellNotifyEventArgs(name, position, cellEvent));

        bool CanEdit(int column, int row)
        {
            if (editType == EditType.ReadOnly || editType == EditType.ReadOnlyMode || editType == EditType.NotAllowEdit || editType == EditType.View) return false;
            PartState cell = CellState(column, row), col = Columns[column].State, r = RowState(row);
            if (!this[column, row].Enabled || !cell.CanActivate || !col.CanActivate) return false;
            if (Protect && (cell.Lock || col.Lock || r.Lock)) return false;
            GridEditor editor = this[column, row].Editor;
            return !(editor is TextEditor t && t.ReadOnly) && !(editor is LinkLabelEditor) && !(editor is ButtonEditor);
        }

        void OnCellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            if (!CanEdit(e.ColumnIndex, e.RowIndex)) { e.Cancel = true; return; }
            var args = new EnterEditEventArgs();
            entering = true;
            try { EnterEdit?.Invoke(this, args); }
            finally { entering = false; }
            if (args.Cancel) { e.Cancel = true; return; }
            GridEditor editor = this[e.ColumnIndex, e.RowIndex].Editor;
            if (editor is ComboBoxEditor || editor is SuperiorComboEditor)
            {
                e.Cancel = true;
                if (editor is ComboBoxEditor c) ShowDropDown(e.ColumnIndex, e.RowIndex, c.Items, c.Editable);
                else ShowDropDown(e.ColumnIndex, e.RowIndex, ((SuperiorComboEditor)editor).Items, ((SuperiorComboEditor)editor).Editable);
                return;
            }
            editing = true;
            pendingChange = false;
            editStart = grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value;
        }

        // LeaveEdit comes while the edit can still be kept open.
        void OnCellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            if (!editing) return;
            var args = new LeaveEditEventArgs(new Position(e.ColumnIndex, e.RowIndex), MoveStatus.PositionChanged, false);
            LeaveEdit?.Invoke(this, args);
            e.Cancel = args.Cancel;
        }

        void OnCellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            editing = false;
            // An edit that leaves the text as it was changes nothing (Mono's grid turns an empty cell into "").
            if (pendingChange && Convert.ToString(grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value) == Convert.ToString(editStart))
            { pendingChange = false; SetValue(e.ColumnIndex, e.RowIndex, editStart, false); }
            if (pendingChange) { pendingChange = false; ChangedByUser(e.ColumnIndex, e.RowIndex); }
        }

        void OnCellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (suppress > 0 || e.RowIndex < 0 || e.ColumnIndex < 0) return;
            if (editing) pendingChange = true;
            else ChangedByUser(e.ColumnIndex, e.RowIndex);
        }

        // A click on a check box changes the cell at once, as the real sheet does. Mono's grid only
        // toggles the box's edit value (telling no dirty state), kept until the next click; a box that
        // can't be edited goes back to its value.
        void OnCheckClick(DataGridViewCell cell)
        {
            if (!(cell is DataGridViewCheckBoxCell check)) return;
            if (check.IsInEditMode) grid.EndEdit();
            else if (check.EditingCellValueChanged) { check.EditingCellValueChanged = false; grid.InvalidateCell(check); }
        }

        // An edit by the user is written through to the data, then ValueChanged and CellNotify follow;
        // a choice in a combo cell is first told as DropCloseUp (and SelectedIndexChanged in a superior combo).
        void ChangedByUser(int column, int row)
        {
            WriteThrough(column, row);
            GridEditor editor = this[column, row].Editor;
            if (editor is SuperiorComboEditor superior) superior.SelectedText = TextOf(column, row);
            if (editor is ComboBoxEditor || editor is SuperiorComboEditor)
                RaiseCellNotify(CellNotifyEvents.DropCloseUp, new Position(column, row), new DropCloseEventArgs(GetValue(column, row)));
            if (editor is SuperiorComboEditor) RaiseCellNotify(CellNotifyEvents.SelectedIndexChanged, new Position(column, row), EventArgs.Empty);
            ValueChanged?.Invoke(this, new ValueChangedEventArgs(new Range(column, row, column, row)));
            // Only a check box tells its change through CellNotify; a tick by the user is also CheckChanged.
            if (!(editor is CheckBoxEditor)) return;
            RaiseCellNotify(CellNotifyEvents.ValueChanged, new Position(column, row), EventArgs.Empty);
            RaiseCellNotify(CellNotifyEvents.CheckChanged, new Position(column, row), EventArgs.Empty);
            RaiseCellNotify(CellNotifyEvents.CheckBoxCheckStateChanged, new Position(column, row), EventArgs.Empty);
        }

        public bool EditState
        {
            get => grid.IsCurrentCellInEditMode;
            // An edit asked for while one is starting (by an EnterEdit handler) is that edit, not a second one.
            set { if (value) { if (!entering) grid.BeginEdit(true); } else grid.EndEdit(); }
        }

        public void KeyAction(KeyAction action)
        {
            switch (action)
            {
                // Enter confirms the edit in progress and the active cell stays: the screens read the cell just confirmed.
                case ElTabelle.KeyAction.ExitEdit: case ElTabelle.KeyAction.Enter: grid.EndEdit(); break;
                case ElTabelle.KeyAction.CellAll: grid.SelectAll(); break;
            }
        }

        bool ProcessSheetKey(Keys keyData)
        {
            if (ShortCuts.map[keyData] is int[] actions)
            {
                foreach (int action in actions) KeyAction((KeyAction)action);
                return true;
            }
            if (grid.IsCurrentCellInEditMode) return false;
            ClippingAction clip;
            if (keyData == (Keys.Control | Keys.C)) clip = ClippingAction.Copy;
            else if (keyData == (Keys.Control | Keys.X)) clip = ClippingAction.Cut;
            else if (keyData == (Keys.Control | Keys.V)) clip = ClippingAction.Paste;
            else return false;
            var args = new ClippingDataEventArgs(clip);
            ClippingData?.Invoke(this, args);
            if (args.Cancel || !AllowClipboard) return true;
            if (clip == ClippingAction.Paste) Paste(Clipboard.GetText());
            else
            {
                DataObject content = grid.GetClipboardContent();
                if (content != null) Clipboard.SetDataObject(content);
                if (clip == ClippingAction.Cut) foreach (DataGridViewCell cell in grid.SelectedCells) if (CanEdit(cell.ColumnIndex, cell.RowIndex)) { cell.Value = null; }
            }
            return true;
        }

        void Paste(string text)
        {
            Position p = ActivePosition;
            if (p.Row < 0 || string.IsNullOrEmpty(text)) return;
            string[] lines = text.TrimEnd('\r', '\n').Split('\n');
            for (int i = 0; i < lines.Length && p.Row + i < maxRows; i++)
            {
                string[] values = lines[i].TrimEnd('\r').Split('\t');
                for (int j = 0; j < values.Length && p.Column + j < maxColumns; j++)
                    if (CanEdit(p.Column + j, p.Row + i)) grid.Rows[p.Row + i].Cells[p.Column + j].Value = values[j];
            }
        }

        // ---- blocks and ranges ----

        public Range CellRange
        {
            get => cellRange ?? (ActivePosition.Row >= 0 ? new Range(ActivePosition.Column, ActivePosition.Row, ActivePosition.Column, ActivePosition.Row) : null);
            set => cellRange = value;
        }

        IEnumerable<Position> CellsOf(Range range)
        {
            if (range == null || maxRows == 0 || maxColumns == 0) yield break;
            Range r = range.Clip(maxColumns, maxRows);
            for (int row = r.TopRow; row <= r.BottomRow; row++)
                for (int column = r.LeftColumn; column <= r.RightColumn; column++)
                    yield return new Position(column, row);
        }

        public bool CellLock { set { foreach (Position p in CellsOf(CellRange)) CellState(p.Column, p.Row).Lock = value; } }
        public AlignHorizontal CellAlignHorizontal { set { foreach (Position p in CellsOf(CellRange)) this[p].AlignHorizontal = value; } }
        public object CellValue { get => ActiveCell?.Value; set { foreach (Position p in CellsOf(CellRange)) SetValue(p.Column, p.Row, value, true); } }
        public Position CellPosition { set => cellRange = new Range(value.Column, value.Row, value.Column, value.Row); }

        // Acts on CellRange: selects it, and for the "current" actions also moves the focus to it.
        public UIAction UIAction
        {
            set
            {
                Range range = cellRange;
                suppress++;
                try
                {
                    if (range == null) { if (value == UIAction.SelectAll) grid.SelectAll(); return; }
                    grid.ClearSelection();
                    foreach (Position p in CellsOf(range)) grid.Rows[p.Row].Cells[p.Column].Selected = true;
                }
                finally { suppress--; }
                if (value != UIAction.SelectAll && value != UIAction.BlockSelect && value != UIAction.SelectCell)
                {
                    Range r = range.Clip(maxColumns, maxRows);
                    if (r.TopRow <= r.BottomRow) ActivePosition = new Position(r.LeftColumn, r.TopRow);
                }
            }
        }

        // The selected blocks: rectangles of selected cells; row-like kinds give whole rows ("3:5").
        public Range[] GetBlocks(BlocksType type)
        {
            var byRow = new SortedDictionary<int, int[]>();
            foreach (DataGridViewCell cell in grid.SelectedCells)
            {
                if (cell.RowIndex < 0 || cell.ColumnIndex < 0) continue;
                if (byRow.TryGetValue(cell.RowIndex, out int[] span)) { span[0] = Math.Min(span[0], cell.ColumnIndex); span[1] = Math.Max(span[1], cell.ColumnIndex); }
                else byRow[cell.RowIndex] = new[] { cell.ColumnIndex, cell.ColumnIndex };
            }
            var blocks = new List<Range>();
            int top = -1, last = -1, left = 0, right = 0;
            foreach (KeyValuePair<int, int[]> row in byRow)
            {
                if (top >= 0 && row.Key == last + 1 && row.Value[0] == left && row.Value[1] == right) { last = row.Key; continue; }
                if (top >= 0) blocks.Add(Block(type, left, top, right, last));
                top = last = row.Key; left = row.Value[0]; right = row.Value[1];
            }
            if (top >= 0) blocks.Add(Block(type, left, top, right, last));
            return blocks.ToArray();
        }

        Range Block(BlocksType type, int left, int top, int right, int bottom)
        {
            bool wholeRows = left == 0 && right == maxColumns - 1;
            switch (type)
            {
                case BlocksType.Row: case BlocksType.Rows: case BlocksType.InnerRows: case BlocksType.Body: case BlocksType.RowHeader:
                    return new Range(Range.Kind.Rows, top, bottom);
                case BlocksType.Columns: case BlocksType.ColumnHeader:
                    return new Range(Range.Kind.Columns, left, right);
                case BlocksType.Cell: case BlocksType.Cells:
                    return new Range(left, top, right, bottom);
                default:
                    return wholeRows || grid.SelectionMode == DataGridViewSelectionMode.FullRowSelect ? new Range(Range.Kind.Rows, top, bottom) : new Range(left, top, right, bottom);
            }
        }

        public void Copy(Range source, Position destination, DataTransferMode mode)
        {
            Range r = source.Clip(maxColumns, maxRows);
            var values = new List<KeyValuePair<Position, DataGridViewCell>>();
            foreach (Position p in CellsOf(r)) values.Add(new KeyValuePair<Position, DataGridViewCell>(p, grid.Rows[p.Row].Cells[p.Column]));
            foreach (var item in values)
            {
                int column = destination.Column + item.Key.Column - r.LeftColumn, row = destination.Row + item.Key.Row - r.TopRow;
                if (column >= maxColumns || row >= maxRows) continue;
                if (mode == DataTransferMode.ValueAndFormatWithoutLock)
                {
                    PartState from = item.Value.Tag as PartState;
                    if (from?.Editor != null) ApplyEditor(column, row, from.Editor);
                    grid.Rows[row].Cells[column].Style = new DataGridViewCellStyle(item.Value.Style);
                    PartState to = CellState(column, row);
                    if (from != null) { to.Editor = from.Editor; to.CellEnabled = from.CellEnabled; to.CanActivate = from.CanActivate; to.Border = from.Border; to.Borders = from.Borders; }
                }
                SetValue(column, row, item.Value.Value, true);
            }
        }

        public void Clear(Range range, DataTransferMode mode)
        {
            foreach (Position p in CellsOf(range)) SetValue(p.Column, p.Row, null, true);
        }

        public void Sort(SortItem[] items)
        {
            grid.EndEdit();
            suppress++;
            try { grid.Sort(new RowComparer(items)); }
            finally { suppress--; }
        }

        sealed class RowComparer : IComparer
        {
            readonly SortItem[] items;
            public RowComparer(SortItem[] items) { this.items = items; }
            public int Compare(object x, object y)
            {
                var a = (DataGridViewRow)x; var b = (DataGridViewRow)y;
                foreach (SortItem item in items)
                {
                    object va = a.Cells[item.Index].Value, vb = b.Cells[item.Index].Value;
                    int c;
                    if (va == null || va == DBNull.Value) c = vb == null || vb == DBNull.Value ? 0 : -1;
                    else if (vb == null || vb == DBNull.Value) c = 1;
                    else if (va is IComparable ca && va.GetType() == vb.GetType()) c = ca.CompareTo(vb);
                    else c = string.Compare(va.ToString(), vb.ToString(), item.CaseSensitive ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase);
                    if (c != 0) return item.Order == SortOrder.Descending ? -c : c;
                }
                return a.Index.CompareTo(b.Index);
            }
        }

        public void InsertColumn(int index, bool shift)
        {
            suppress++;
            try { grid.Columns.Insert(Math.Min(index, grid.Columns.Count), NewColumn(index)); maxColumns++; }
            finally { suppress--; }
        }

        // Inserts rows (moving the rows below down) and raises RowInserted.
        public void InsertRow(int row, int count)
        {
            suppress++;
            try { grid.Rows.Insert(Math.Min(row, maxRows), count); maxRows += count; }
            finally { suppress--; }
            RowInserted?.Invoke(this, new RowInsertedEventArgs(row, count));
        }

        public void PlaceCell(Position position, object place)
        {
            if (position.Row >= 0 && position.Row < maxRows && grid.Rows[position.Row].Visible) grid.FirstDisplayedScrollingRowIndex = position.Row;
        }

        // ---- borders, editors and looks ----

        public void SetBorder(Range range, BorderLine line, Borders borders)
        {
            Range r = range.Clip(maxColumns, maxRows);
            foreach (Position p in CellsOf(r))
            {
                Borders b = borders & (Borders.Left | Borders.Top | Borders.Right | Borders.Bottom);
                if (p.Column != r.LeftColumn) b &= ~Borders.Left;
                if (p.Column != r.RightColumn) b &= ~Borders.Right;
                if (p.Row != r.TopRow) b &= ~Borders.Top;
                if (p.Row != r.BottomRow) b &= ~Borders.Bottom;
                if ((borders & Borders.Horizontal) != 0 && p.Row != r.BottomRow) b |= Borders.Bottom;
                if ((borders & Borders.Vertical) != 0 && p.Column != r.RightColumn) b |= Borders.Right;
                PartState state = CellState(p.Column, p.Row);
                state.Border = line;
                state.Borders = b;
            }
            grid.Invalidate();
        }

        public void SetBorder(object range, BorderLine line, Borders borders) => SetBorder(range as Range ?? new Range(range), line, borders);

        void OnCellPainting(object sender, DataGridViewCellPaintingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0 || !(grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Tag is PartState state) || state.Border == null || state.Borders == Borders.None) return;
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All);
            Rectangle b = e.CellBounds;
            using (var pen = new Pen(state.Border.Color, state.Border.LineStyle == BorderLineStyle.DoubleLine ? 2 : 1))
            {
                if ((state.Borders & Borders.Left) != 0) e.Graphics.DrawLine(pen, b.Left, b.Top, b.Left, b.Bottom - 1);
                if ((state.Borders & Borders.Top) != 0) e.Graphics.DrawLine(pen, b.Left, b.Top, b.Right - 1, b.Top);
                if ((state.Borders & Borders.Right) != 0) e.Graphics.DrawLine(pen, b.Right - 1, b.Top, b.Right - 1, b.Bottom - 1);
                if ((state.Borders & Borders.Bottom) != 0) e.Graphics.DrawLine(pen, b.Left, b.Bottom - 1, b.Right - 1, b.Bottom - 1);
            }
            e.Handled = true;
        }

        // Cells that can't be used are drawn in DisabledBackColor (or greyed).
        void OnCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0 || e.ColumnIndex >= maxColumns) return;
            // A button or link with its own text shows that text, whatever value the cell holds.
            GridEditor editor = this[e.ColumnIndex, e.RowIndex].Editor;
            string own = editor is ButtonEditor button ? button.Text : (editor as LinkLabelEditor)?.Text;
            if (own != null) { e.Value = own; e.FormattingApplied = true; }
            else if (IsItemIndex(e.ColumnIndex, e.RowIndex, out _, out _)) { e.Value = TextOf(e.ColumnIndex, e.RowIndex); e.FormattingApplied = true; }
            if (this[e.ColumnIndex, e.RowIndex].Enabled) return;
            if (!DisabledBackColor.IsEmpty) e.CellStyle.BackColor = DisabledBackColor;
            e.CellStyle.ForeColor = SystemColors.GrayText;
        }

        internal void ApplyColumnEditor(int column, GridEditor editor)
        {
            grid.Columns[column].CellTemplate = NewCell(editor);
            for (int row = 0; row < maxRows; row++) if (CellState(column, row).Editor == null) ApplyEditor(column, row, editor);
        }

        // Puts the DataGridView cell kind that fits the editor in place, keeping value, style and state.
        internal void ApplyEditor(int column, int row, GridEditor editor)
        {
            DataGridViewRow r = grid.Rows[row];
            DataGridViewCell old = r.Cells[column];
            DataGridViewCell cell = NewCell(editor);
            if (cell.GetType() == old.GetType()) return;
            suppress++;
            try
            {
                cell.Style = old.Style;
                cell.Tag = old.Tag;
                int count = r.Cells.Count;
                r.Cells[column] = cell;
                if (r.Cells.Count > count) r.Cells.RemoveAt(column + 1);   // Mono's setter inserts
                cell.Value = CheckValue(cell, old.Value);
            }
            finally { suppress--; }
        }

        static DataGridViewCell NewCell(GridEditor editor)
        {
            switch (editor)
            {
                case CheckBoxEditor _: return new DataGridViewCheckBoxCell();
                case LinkLabelEditor _: return new DataGridViewLinkCell();
                case ButtonEditor _: return new DataGridViewButtonCell();
                default: return new DataGridViewTextBoxCell();
            }
        }

        // Combo cells are text cells; their edit is a ComboBox laid over the cell (DropDown).
        ComboBox dropDown;
        Position dropAt;

        void ShowDropDown(int column, int row, ComboItemCollection items, bool editable)
        {
            if (dropDown == null)
            {
                dropDown = new ComboBox { Visible = false, ItemHeight = Row.MinHeight(this) };
                dropDown.SelectionChangeCommitted += (s, e) => CloseDropDown(true);
                dropDown.Leave += (s, e) => CloseDropDown(true);
                dropDown.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Escape) CloseDropDown(e.KeyCode == Keys.Enter); };
                grid.Controls.Add(dropDown);
            }
            dropAt = new Position(column, row);
            dropDown.Items.Clear();
            foreach (object item in items) if (!(item is Editors.ComboItem ci) || ci.Visible) dropDown.Items.Add(Convert.ToString(item));
            dropDown.DropDownStyle = editable ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            dropDown.Bounds = grid.GetCellDisplayRectangle(column, row, true);
            dropDown.Text = TextOf(column, row);
            dropDown.SelectedIndex = dropDown.Items.IndexOf(dropDown.Text);
            dropDown.Visible = true;
            dropDown.Focus();
        }

        // Ends the drop-down edit: LeaveEdit, then the chosen text goes in as an edit by the user.
        void CloseDropDown(bool commit)
        {
            if (dropAt == null) return;
            Position p = dropAt;
            dropAt = null;
            dropDown.Visible = false;
            LeaveEdit?.Invoke(this, new LeaveEditEventArgs(p, MoveStatus.PositionChanged, false));
            string text = dropDown.Text;
            if (commit && text != TextOf(p.Column, p.Row))
            {
                SetValue(p.Column, p.Row, ValueOf(p.Column, p.Row, text), false);
                ChangedByUser(p.Column, p.Row);
            }
            grid.Focus();
        }

        // A superior combo cell whose value is a whole number (or its digits, as bound data gives it)
        // holds the index of its chosen item; its text is that item's.
        bool IsItemIndex(int column, int row, out SuperiorComboEditor combo, out int index)
        {
            combo = this[column, row].Editor as SuperiorComboEditor;
            index = -1;
            return combo != null && int.TryParse(Convert.ToString(GetValue(column, row)), out index) && index >= 0 && index < combo.Items.Count;
        }

        internal string TextOf(int column, int row) =>
            IsItemIndex(column, row, out SuperiorComboEditor combo, out int index) ? Convert.ToString(combo.Items[index]) : Convert.ToString(GetValue(column, row)) ?? "";

        // A text given to a superior combo cell chooses the item of that text: the cell takes its index.
        internal object ValueOf(int column, int row, string text)
        {
            if (this[column, row].Editor is SuperiorComboEditor combo)
                for (int i = 0; i < combo.Items.Count; i++) if (Convert.ToString(combo.Items[i]) == (text ?? "")) return i;
            return text;
        }

        internal void RefreshCell(int column, int row) => grid.InvalidateCell(column, row);

        internal void ShowHeader(bool columns, int index, string text)
        {
            if (columns) { if (index < grid.Columns.Count) grid.Columns[index].HeaderText = text; }
            else if (index < grid.Rows.Count) grid.Rows[index].HeaderCell.Value = text;
        }

        internal static DataGridViewContentAlignment ToAlignment(AlignHorizontal align) =>
            align == AlignHorizontal.Center ? DataGridViewContentAlignment.MiddleCenter :
            align == AlignHorizontal.Right ? DataGridViewContentAlignment.MiddleRight : DataGridViewContentAlignment.MiddleLeft;

        internal static AlignHorizontal FromAlignment(DataGridViewContentAlignment align) =>
            align == DataGridViewContentAlignment.MiddleCenter ? AlignHorizontal.Center :
            align == DataGridViewContentAlignment.MiddleRight ? AlignHorizontal.Right :
            align == DataGridViewContentAlignment.NotSet ? AlignHorizontal.General : AlignHorizontal.Left;

        public EditType EditType { get => editType; set => editType = value; }
        public bool Protect { get; set; }
        public bool Redraw { get; set; } = true;
        public bool AllowClipboard { get; set; } = true;
        public bool AutoScroll { get; set; }
        public bool ExitOnArrows { get; set; }
        public GridLine FreezeLine { get; set; }
        public ViewMode ViewMode { get; set; }
        public VisualStyle CellsStyle { get; set; }
        public SelectableArea SelectableArea { get; set; }
        public ScrollOnThumbTrack ScrollOnThumbTrack { get; set; }
        public Color DisabledBackColor { get; set; }
        public Color HighlightColor { get => grid.DefaultCellStyle.SelectionBackColor; set => grid.DefaultCellStyle.SelectionBackColor = value; }
        public Color GrayAreaColor { get => grid.BackgroundColor; set { if (!value.IsEmpty) grid.BackgroundColor = value; } }
        public ScrollBars ScrollBars { get => grid.ScrollBars; set => grid.ScrollBars = value; }

        // Back colours that the rows take in turn.
        public Color[] RowColorPattern
        {
            set
            {
                if (value.Length > 0) grid.RowsDefaultCellStyle.BackColor = value[0];
                if (value.Length > 1) grid.AlternatingRowsDefaultCellStyle.BackColor = value[1];
            }
        }

        public GridLine GridLine
        {
            get => new GridLine(grid.CellBorderStyle == DataGridViewCellBorderStyle.None ? GridLineStyle.None : GridLineStyle.Thin, grid.GridColor);
            set
            {
                grid.CellBorderStyle = value.Style == GridLineStyle.None ? DataGridViewCellBorderStyle.None : DataGridViewCellBorderStyle.Single;
                if (!value.Color.IsEmpty) grid.GridColor = value.Color;
            }
        }

        public int FreezeColumns
        {
            get { int n = 0; while (n < grid.Columns.Count && grid.Columns[n].Frozen) n++; return n; }
            set { for (int i = 0; i < grid.Columns.Count; i++) grid.Columns[i].Frozen = i < value; }
        }

        public int FreezeRows
        {
            get { int n = 0; while (n < grid.Rows.Count && grid.Rows[n].Frozen) n++; return n; }
            set { for (int i = 0; i < grid.Rows.Count; i++) grid.Rows[i].Frozen = i < value; }
        }

        public SelectionType SelectionType
        {
            get => selectionType;
            set
            {
                selectionType = value;
                grid.MultiSelect = value != SelectionType.SingleCell && value != SelectionType.None;
                grid.SelectionMode = value == SelectionType.RowRange ? DataGridViewSelectionMode.FullRowSelect : DataGridViewSelectionMode.CellSelect;
            }
        }

        public void BeginUpdate() { Redraw = false; }
        public void EndUpdate() { Redraw = true; grid.Invalidate(); }

        // ---- layout from a designer resource ----

        // The layout a Designer file loads from its .resx; Nothing or a blank SheetData leaves the sheet as it is.
        public SheetData Data
        {
            get => data;
            set
            {
                data = value;
                if (value == null) return;
                if (value.MaxColumns > 0) MaxColumns = value.MaxColumns;
                if (value.MaxRows > 0) MaxRows = value.MaxRows;
                if (value.SelectionType.HasValue) SelectionType = value.SelectionType.Value;
                for (int i = 0; value.ColumnCaptions != null && i < value.ColumnCaptions.Length && i < maxColumns; i++) ColumnHeaders[i].Caption = value.ColumnCaptions[i];
                for (int i = 0; value.ColumnWidths != null && i < value.ColumnWidths.Length && i < maxColumns; i++) Columns[i].Width = value.ColumnWidths[i];
                for (int i = 0; value.DataFields != null && i < value.DataFields.Length && i < maxColumns; i++) Columns[i].DataField = value.DataFields[i];
                for (int i = 0; value.ColumnEditors != null && i < value.ColumnEditors.Length && i < maxColumns; i++) if (value.ColumnEditors[i] != null) Columns[i].Editor = value.ColumnEditors[i];
            }
        }

        // ---- binding to a DataTable ----

        public DataBindingMode DataBindingMode { get; set; }
        public bool DataShowHeadings { get; set; } = true;

        public object DataSource
        {
            get => dataSource;
            set { dataSource = value; Bind(); }
        }

        public string DataMember
        {
            get => dataMember;
            set { dataMember = value ?? ""; if (dataSource != null) Bind(); }
        }

        void Bind()
        {
            if (view != null) view.ListChanged -= OnListChanged;
            bool wasBound = view != null;
            view = dataSource is DataView v ? v : dataSource is DataTable t ? t.DefaultView
                : dataSource is DataSet ds && ds.Tables.Count > 0 ? (dataMember.Length > 0 && ds.Tables.Contains(dataMember) ? ds.Tables[dataMember] : ds.Tables[0]).DefaultView : null;
            if (view == null) { if (wasBound) MaxRows = 0; return; }
            view.ListChanged += OnListChanged;
            bool byField = false;
            for (int i = 0; i < maxColumns && !fieldsFromData; i++) byField |= Columns[i].DataField.Length > 0;
            if (!byField)
            {
                MaxColumns = view.Table.Columns.Count;
                for (int i = 0; i < maxColumns; i++)
                {
                    Columns[i].DataField = view.Table.Columns[i].ColumnName;
                    if (DataShowHeadings) ColumnHeaders[i].Caption = view.Table.Columns[i].Caption;
                }
                fieldsFromData = true;
            }
            Reload();
            if (!byField) for (int i = 0; i < maxColumns; i++) DataConfigColumn?.Invoke(this, new DataConfigColumnEventArgs(i));
        }

        void Reload()
        {
            MaxRows = view.Count;
            for (int row = 0; row < maxRows; row++) LoadRow(row);
        }

        void LoadRow(int row)
        {
            DataRow dataRow = view[row].Row;
            RowState(row).DataRow = dataRow;
            for (int column = 0; column < maxColumns; column++)
            {
                string field = Columns[column].DataField;
                if (field.Length == 0 || !dataRow.Table.Columns.Contains(field)) continue;
                object value = dataRow[field];
                // A text cell (TextEditor, the default) holds bound data as its text: the screens cast it to string.
                if (value != DBNull.Value && !(value is string) && ((grid.Rows[row].Cells[column].Tag as PartState)?.Editor ?? Columns[column].Editor ?? new TextEditor()) is TextEditor)
                    value = Convert.ToString(value);
                SetValue(column, row, value == DBNull.Value ? null : value, false);
            }
        }

        void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (writingData) return;
            if (e.ListChangedType == ListChangedType.ItemChanged && e.NewIndex >= 0 && e.NewIndex < maxRows) LoadRow(e.NewIndex);
            else Reload();
        }

        // Ends an edit in progress and writes every bound cell to its DataRow.
        public void UpdateData()
        {
            grid.EndEdit();
            for (int row = 0; row < maxRows; row++)
                for (int column = 0; column < maxColumns; column++) WriteThrough(column, row);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
