// Stand-in for the ElTabelle value types: Position, Range (with its A1 / "1:5" / "A:E" expressions),
// SortItem, BorderLine and GridLine.
using System;
using System.Drawing;

namespace GrapeCity.Win.ElTabelle
{
    [Serializable]
    public class Position
    {
        public static readonly Position Empty = new Position(-1, -1);

        public Position(int column, int row) { Column = column; Row = row; }
        public Position(object column, object row) : this(Convert.ToInt32(column), Convert.ToInt32(row)) { }
        public Position(string cell) { Range r = new Range(cell); Column = r.LeftColumn; Row = r.TopRow; }

        public int Column { get; }
        public int Row { get; }

        public override bool Equals(object obj) => obj is Position p && p.Column == Column && p.Row == Row;
        public override int GetHashCode() => Column * 65599 + Row;
        public override string ToString() => Range.ColumnName(Column) + (Row + 1);
    }

    // A block of cells: columns LeftColumn..RightColumn, rows TopRow..BottomRow (0-based, inclusive).
    // A range of whole rows has the expression "3:5" (1-based), of whole columns "A:E", else "A1:B2".
    [Serializable]
    public class Range
    {
        internal enum Kind { Cells, Rows, Columns }
        internal const int All = int.MaxValue;
        internal readonly Kind kind;

        public Range(int column1, int row1, int column2, int row2) : this(column1, row1, column2, row2, RangeStyle.DefaultRangeStyle) { }

        public Range(int column1, int row1, int column2, int row2, RangeStyle style)
        {
            LeftColumn = Math.Min(column1, column2);
            RightColumn = Math.Max(column1, column2);
            TopRow = Math.Min(row1, row2);
            BottomRow = Math.Max(row1, row2);
            kind = Kind.Cells;
        }

        internal Range(Kind kind, int first, int last)
        {
            this.kind = kind;
            if (kind == Kind.Rows) { TopRow = first; BottomRow = last; LeftColumn = 0; RightColumn = All; }
            else { LeftColumn = first; RightColumn = last; TopRow = 0; BottomRow = All; }
        }

        public Range(object expression) : this(Convert.ToString(expression)) { }

        public Range(string expression)
        {
            string[] parts = expression.Trim().ToUpperInvariant().Split(':');
            string a = parts[0], b = parts.Length > 1 ? parts[1] : parts[0];
            if (IsDigits(a) && IsDigits(b))
            {
                kind = Kind.Rows;
                TopRow = int.Parse(a) - 1; BottomRow = int.Parse(b) - 1; RightColumn = All;
            }
            else if (IsLetters(a) && IsLetters(b))
            {
                kind = Kind.Columns;
                LeftColumn = ColumnIndex(a); RightColumn = ColumnIndex(b); BottomRow = All;
            }
            else
            {
                kind = Kind.Cells;
                SplitCell(a, out int c1, out int r1);
                SplitCell(b, out int c2, out int r2);
                LeftColumn = Math.Min(c1, c2); RightColumn = Math.Max(c1, c2);
                TopRow = Math.Min(r1, r2); BottomRow = Math.Max(r1, r2);
            }
        }

        public int LeftColumn { get; }
        public int TopRow { get; }
        public int RightColumn { get; }
        public int BottomRow { get; }
        public int RowCount => BottomRow - TopRow + 1;
        public int ColumnCount => RightColumn - LeftColumn + 1;
        public Position Position => new Position(LeftColumn, TopRow);

        public string Expression
        {
            get
            {
                if (kind == Kind.Rows) return (TopRow + 1) + ":" + (BottomRow + 1);
                if (kind == Kind.Columns) return ColumnName(LeftColumn) + ":" + ColumnName(RightColumn);
                return ColumnName(LeftColumn) + (TopRow + 1) + ":" + ColumnName(RightColumn) + (BottomRow + 1);
            }
        }

        public bool Contains(Range other) =>
            other.LeftColumn >= LeftColumn && other.RightColumn <= RightColumn && other.TopRow >= TopRow && other.BottomRow <= BottomRow;

        // The same block clipped to a sheet of the given size.
        internal Range Clip(int maxColumns, int maxRows) =>
            new Range(Math.Max(0, LeftColumn), Math.Max(0, TopRow), Math.Min(RightColumn, maxColumns - 1), Math.Min(BottomRow, maxRows - 1));

        public override bool Equals(object obj) =>
            obj is Range r && r.LeftColumn == LeftColumn && r.RightColumn == RightColumn && r.TopRow == TopRow && r.BottomRow == BottomRow;
        public override int GetHashCode() => LeftColumn ^ (TopRow << 8) ^ (RightColumn << 16) ^ (BottomRow << 24);
        public override string ToString() => Expression;

        internal static string ColumnName(int index)
        {
            string name = "";
            for (int n = index + 1; n > 0; n = (n - 1) / 26) name = (char)('A' + (n - 1) % 26) + name;
            return name;
        }

        static int ColumnIndex(string letters)
        {
            int n = 0;
            foreach (char ch in letters) n = n * 26 + (ch - 'A' + 1);
            return n - 1;
        }

        static void SplitCell(string cell, out int column, out int row)
        {
            int i = 0;
            while (i < cell.Length && char.IsLetter(cell[i])) i++;
            column = ColumnIndex(cell.Substring(0, i));
            row = int.Parse(cell.Substring(i)) - 1;
        }

        static bool IsDigits(string s) { if (s.Length == 0) return false; foreach (char ch in s) if (!char.IsDigit(ch)) return false; return true; }
        static bool IsLetters(string s) { if (s.Length == 0) return false; foreach (char ch in s) if (ch < 'A' || ch > 'Z') return false; return true; }
    }

    public class SortItem
    {
        public SortItem(int index, bool caseSensitive, SortOrder order) { Index = index; CaseSensitive = caseSensitive; Order = order; }
        public int Index { get; }
        public bool CaseSensitive { get; }
        public SortOrder Order { get; }
    }

    public class BorderLine
    {
        public BorderLine() : this(Color.Black, BorderLineStyle.Thin) { }
        public BorderLine(Color color, BorderLineStyle lineStyle) { Color = color; LineStyle = lineStyle; }
        public Color Color { get; set; }
        public BorderLineStyle LineStyle { get; set; }
    }

    public class GridLine
    {
        public static readonly GridLine Empty = new GridLine(GridLineStyle.None, Color.Empty);
        public GridLine(GridLineStyle style, Color color) { Style = style; Color = color; }
        public GridLineStyle Style { get; }
        public Color Color { get; }
    }
}
