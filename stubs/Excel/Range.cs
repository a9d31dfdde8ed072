// Stand-in for Excel's Worksheet, Range, Interior and Font objects: cells, rows, values and
// colour indexes (Excel's palette numbers) on a sheet read by NPOI.
using System;
using System.Collections.Generic;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace Excel
{
    public class Worksheet
    {
        /// <summary>
        /// Cells and Rows reach at most 65536 rows and 256 columns for every file format, while
        /// Excel's own limit for .xlsx sheets is larger.
        /// </summary>
        internal const int LastRow = 65535;
        internal const int LastColumn = 255;

        private readonly Workbook book;

        internal Worksheet(Workbook book, ISheet sheet)
        {
            this.book = book;
            Sheet = sheet;
        }

        internal ISheet Sheet { get; private set; }

        public string Name
        {
            get { return Sheet.SheetName; }
        }

        /// <summary>All cells; Cells[row, column] is one cell (from 1).</summary>
        public Range Cells
        {
            get { return new Range(book, Sheet, 0, 0, LastRow, LastColumn); }
        }

        /// <summary>All rows; Rows[row, Type.Missing] is one row (from 1).</summary>
        public Range Rows
        {
            get { return new Range(book, Sheet, 0, 0, LastRow, LastColumn); }
        }

        /// <summary>The range from cell1 to cell2 (addresses like "A1" or Range objects).</summary>
        public Range get_Range(object cell1, object cell2)
        {
            Range first = At(cell1);
            Range last = cell2 == null || cell2 is System.Reflection.Missing ? first : At(cell2);
            return new Range(book, Sheet, Math.Min(first.Top, last.Top), Math.Min(first.Left, last.Left),
                Math.Max(first.Bottom, last.Bottom), Math.Max(first.Right, last.Right));
        }

        private Range At(object cell)
        {
            Range range = cell as Range;
            if (range != null)
            {
                return range;
            }
            string[] ends = cell.ToString().Split(':');
            CellReference a = new CellReference(ends[0]);
            CellReference b = ends.Length > 1 ? new CellReference(ends[1]) : a;
            return new Range(book, Sheet, a.Row, a.Col, b.Row, b.Col);
        }
    }

    public class Range
    {
        private readonly Workbook book;
        private readonly ISheet sheet;

        internal Range(Workbook book, ISheet sheet, int top, int left, int bottom, int right)
        {
            this.book = book;
            this.sheet = sheet;
            Top = top;
            Left = left;
            Bottom = bottom;
            Right = right;
        }

        internal int Top { get; private set; }
        internal int Left { get; private set; }
        internal int Bottom { get; private set; }
        internal int Right { get; private set; }

        public int Row
        {
            get { return Top + 1; }
        }

        public int Column
        {
            get { return Left + 1; }
        }

        /// <summary>A cell of this range by row and column (from 1); a missing column gives the
        /// whole row, a missing row the whole column.</summary>
        public object this[object RowIndex, object ColumnIndex]
        {
            get
            {
                bool wholeRow = ColumnIndex == null || ColumnIndex is System.Reflection.Missing;
                bool wholeColumn = RowIndex == null || RowIndex is System.Reflection.Missing;
                int r = wholeColumn ? Top : Top + Convert.ToInt32(RowIndex) - 1;
                int c = wholeRow ? Left : Left + Convert.ToInt32(ColumnIndex) - 1;
                return new Range(book, sheet, r, c, wholeColumn ? Bottom : r, wholeRow ? Right : c);
            }
        }

        public Range get_Resize(object RowSize, object ColumnSize)
        {
            int rows = RowSize is System.Reflection.Missing ? Bottom - Top + 1 : Convert.ToInt32(RowSize);
            int columns = ColumnSize is System.Reflection.Missing ? Right - Left + 1 : Convert.ToInt32(ColumnSize);
            return new Range(book, sheet, Top, Left, Top + rows - 1, Left + columns - 1);
        }

        /// <summary>The value of the first cell. A two-dimensional array set fills the cells from
        /// the first one; any other value goes to every cell.</summary>
        public object Value2
        {
            get
            {
                IRow row = sheet.GetRow(Top);
                ICell cell = row == null ? null : row.GetCell(Left);
                if (cell == null)
                {
                    return null;
                }
                // Formula cells give null here, whereas Excel's Value2 gives the formula's result;
                // a range of several cells also gives only its first cell, where Excel gives an
                // array.
                switch (cell.CellType)
                {
                    case CellType.Numeric:
                        return cell.NumericCellValue;
                    case CellType.Boolean:
                        return cell.BooleanCellValue;
                    case CellType.String:
                        return cell.StringCellValue;
                    default:
                        return null;
                }
            }
            set
            {
                Array block = value as Array;
                if (block != null && block.Rank == 2)
                {
                    int r0 = block.GetLowerBound(0);
                    int c0 = block.GetLowerBound(1);
                    for (int r = r0; r <= block.GetUpperBound(0); r++)
                    {
                        for (int c = c0; c <= block.GetUpperBound(1); c++)
                        {
                            // Every array element is written from the first cell on, whatever the
                            // range's size; Excel writes only into the range's own cells.
                            SetValue(Cell(Top + r - r0, Left + c - c0), block.GetValue(r, c));
                        }
                    }
                    return;
                }
                // Cells(true) stops at the sheet's used rows and columns. On a sheet whose last
                // row index is 2, A1:C10 gets the value only in rows 1 to 3, whereas Excel fills
                // the whole range.
                foreach (ICell cell in Cells(true))
                {
                    SetValue(cell, value);
                }
            }
        }

        public object Value
        {
            // Value is just Value2 here; in Excel, Value gives date cells as DateTime, where
            // Value2 gives their serial number.
            get { return Value2; }
            set { Value2 = value; }
        }

        public Interior Interior
        {
            get { return new Interior(this); }
        }

        public Font Font
        {
            get { return new Font(this); }
        }

        internal ICell Cell(int r, int c)
        {
            IRow row = sheet.GetRow(r) ?? sheet.CreateRow(r);
            return row.GetCell(c) ?? row.CreateCell(c);
        }

        /// <summary>The cells of the range; a range wider or longer than the sheet's used part
        /// stops at it.</summary>
        internal IEnumerable<ICell> Cells(bool create)
        {
            int bottom = Math.Min(Bottom, Math.Max(sheet.LastRowNum, Top));
            for (int r = Top; r <= bottom; r++)
            {
                IRow row = sheet.GetRow(r);
                if (row == null && !create)
                {
                    continue;
                }
                row = row ?? sheet.CreateRow(r);
                int right = Math.Min(Right, Math.Max(row.LastCellNum - 1, Left));
                for (int c = Left; c <= right; c++)
                {
                    yield return row.GetCell(c) ?? row.CreateCell(c);
                }
            }
        }

        /// <summary>Gives the cells a style like their own with one change (kept per workbook).</summary>
        internal void Restyle(string change, Action<ICellStyle> apply)
        {
            foreach (ICell cell in Cells(true))
            {
                string key = cell.CellStyle.Index + ":" + change;
                ICellStyle style;
                if (!book.Styles.TryGetValue(key, out style))
                {
                    style = book.Content.CreateCellStyle();
                    style.CloneStyleFrom(cell.CellStyle);
                    apply(style);
                    book.Styles[key] = style;
                }
                cell.CellStyle = style;
            }
        }

        internal IWorkbook Content
        {
            get { return book.Content; }
        }

        private static void SetValue(ICell cell, object value)
        {
            if (value == null || value is DBNull)
            {
                cell.SetBlank();
            }
            else if (value is bool)
            {
                cell.SetCellValue((bool)value);
            }
            else if (value is DateTime)
            {
                cell.SetCellValue((DateTime)value);
            }
            else if (value is string)
            {
                cell.SetCellValue((string)value);
            }
            else if (value is IConvertible && !(value is char))
            {
                cell.SetCellValue(Convert.ToDouble(value));
            }
            else
            {
                cell.SetCellValue(value.ToString());
            }
        }
    }

    /// <summary>The fill of a range; ColorIndex is a number of Excel's colour palette.</summary>
    public class Interior
    {
        private readonly Range range;

        internal Interior(Range range)
        {
            this.range = range;
        }

        public int ColorIndex
        {
            // This property is write-only here, and special values such as xlColorIndexNone are
            // not handled: they just get 7 added, where Excel removes the fill.
            set
            {
                short color = Palette.ToIndexed(value);
                range.Restyle("fill" + color, style =>
                {
                    style.FillForegroundColor = color;
                    style.FillPattern = FillPattern.SolidForeground;
                });
            }
        }
    }

    /// <summary>The font of a range; ColorIndex is a number of Excel's colour palette.</summary>
    public class Font
    {
        private readonly Range range;

        internal Font(Range range)
        {
            this.range = range;
        }

        public int ColorIndex
        {
            set
            {
                short color = Palette.ToIndexed(value);
                IWorkbook content = range.Content;
                range.Restyle("font" + color, style =>
                {
                    IFont old = style.GetFont(content);
                    IFont font = content.CreateFont();
                    font.FontName = old.FontName;
                    font.FontHeight = old.FontHeight;
                    font.IsBold = old.IsBold;
                    font.IsItalic = old.IsItalic;
                    font.Underline = old.Underline;
                    font.IsStrikeout = old.IsStrikeout;
                    font.Color = color;
                    style.SetFont(font);
                });
            }
        }
    }

    internal static class Palette
    {
        /// <summary>Excel's palette number n is the workbook's indexed colour n + 7.</summary>
        internal static short ToIndexed(int colorIndex)
        {
            return (short)(colorIndex + 7);
        }
    }
}
