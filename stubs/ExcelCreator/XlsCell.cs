// Stand-in for the cell object that ExcelCreator's XlsCreator.Cell(address) returns: Value, Break,
// RowHeight2 and Copy, on a cell or a range of an NPOI sheet.
using System;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace ExcelCreator
{
    public class XlsCell
    {
        private readonly ISheet sheet;
        private readonly int top;
        private readonly int left;
        private readonly int bottom;
        private readonly int right;

        internal XlsCell(ISheet sheet, int top, int left, int bottom, int right)
        {
            this.sheet = sheet;
            this.top = top;
            this.left = left;
            this.bottom = bottom;
            this.right = right;
        }

        /// <summary>The value of the first cell; a value set goes to every cell of the range.</summary>
        public object Value
        {
            get
            {
                IRow row = sheet.GetRow(top);
                ICell cell = row == null ? null : row.GetCell(left);
                if (cell == null)
                {
                    return null;
                }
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
                for (int r = top; r <= bottom; r++)
                {
                    for (int c = left; c <= right; c++)
                    {
                        SetValue(GetOrCreate(r, c), value);
                    }
                }
            }
        }

        /// <summary>A page break above the cell's row.</summary>
        public bool Break
        {
            get { return top > 0 && sheet.IsRowBroken(top - 1); }
            set
            {
                if (top == 0)
                {
                    return;
                }
                if (value)
                {
                    sheet.SetRowBreak(top - 1);
                }
                else if (sheet.IsRowBroken(top - 1))
                {
                    sheet.RemoveRowBreak(top - 1);
                }
            }
        }

        /// <summary>The height of the cell's row in points.</summary>
        public double RowHeight2
        {
            get
            {
                IRow row = sheet.GetRow(top);
                return row == null ? sheet.DefaultRowHeightInPoints : row.HeightInPoints;
            }
            set
            {
                for (int r = top; r <= bottom; r++)
                {
                    IRow row = sheet.GetRow(r) ?? sheet.CreateRow(r);
                    row.HeightInPoints = (float)value;
                }
            }
        }

        /// <summary>Copies the range (values, styles and the merged areas inside it) so that its top
        /// left cell lands on the destination address.</summary>
        public void Copy(string destination)
        {
            CellReference to = new CellReference(destination.Split(':')[0]);
            int rowShift = to.Row - top;
            int colShift = to.Col - left;
            for (int r = top; r <= bottom; r++)
            {
                IRow row = sheet.GetRow(r);
                for (int c = left; c <= right; c++)
                {
                    ICell from = row == null ? null : row.GetCell(c);
                    ICell target = GetOrCreate(r + rowShift, c + colShift);
                    if (from == null)
                    {
                        target.SetBlank();
                        continue;
                    }
                    target.CellStyle = from.CellStyle;
                    switch (from.CellType)
                    {
                        case CellType.Numeric:
                            target.SetCellValue(from.NumericCellValue);
                            break;
                        case CellType.Boolean:
                            target.SetCellValue(from.BooleanCellValue);
                            break;
                        case CellType.String:
                            target.SetCellValue(from.StringCellValue);
                            break;
                        case CellType.Formula:
                            target.SetCellFormula(from.CellFormula);
                            break;
                        default:
                            target.SetBlank();
                            break;
                    }
                }
            }
            int count = sheet.NumMergedRegions;
            for (int i = 0; i < count; i++)
            {
                CellRangeAddress area = sheet.GetMergedRegion(i);
                if (area.FirstRow >= top && area.LastRow <= bottom && area.FirstColumn >= left && area.LastColumn <= right)
                {
                    sheet.AddMergedRegion(new CellRangeAddress(area.FirstRow + rowShift, area.LastRow + rowShift,
                        area.FirstColumn + colShift, area.LastColumn + colShift));
                }
            }
        }

        private ICell GetOrCreate(int r, int c)
        {
            IRow row = sheet.GetRow(r) ?? sheet.CreateRow(r);
            return row.GetCell(c) ?? row.CreateCell(c);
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
}
