// The window that stands in for Excel's own: shows the first sheet of a workbook (values, fill
// and font colours) read-only; closing it raises Application.WorkbookBeforeClose.
using System;
using System.Drawing;
using System.Windows.Forms;
using NPOI.HSSF.UserModel;
using NPOI.HSSF.Util;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace Excel
{
    internal class PreviewWindow : Form
    {
        private readonly Application application;
        private readonly Workbook book;
        private readonly ISheet sheet;
        private readonly DataFormatter formatter = new DataFormatter();
        private bool quiet;
        private bool closing;

        internal PreviewWindow(Application application, Workbook book)
        {
            this.application = application;
            this.book = book;
            sheet = book.Content.GetSheetAt(0);
            Text = string.IsNullOrEmpty(application.Caption) ? book.Name : application.Caption;
            Size = new Size(900, 600);

            DataGridView grid = new DataGridView();
            grid.Dock = DockStyle.Fill;
            // The grid is read-only and shows only the first sheet, unlike Excel's own window,
            // which opens on the active sheet and lets cells be edited.
            grid.ReadOnly = true;
            grid.AllowUserToAddRows = false;
            grid.VirtualMode = true;
            grid.RowHeadersWidth = 60;
            int columns = 1;
            for (int r = 0; r <= sheet.LastRowNum; r++)
            {
                IRow row = sheet.GetRow(r);
                if (row != null)
                {
                    columns = Math.Max(columns, (int)row.LastCellNum);
                }
            }
            for (int c = 0; c < columns; c++)
            {
                grid.Columns.Add("C" + c, CellReference.ConvertNumToColString(c));
            }
            grid.RowCount = sheet.LastRowNum + 1;
            grid.CellValueNeeded += CellValueNeeded;
            grid.CellFormatting += CellFormatting;
            grid.RowPostPaint += (sender, e) =>
                TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), grid.Font,
                    new Rectangle(e.RowBounds.Left, e.RowBounds.Top, grid.RowHeadersWidth - 4, e.RowBounds.Height), grid.RowHeadersDefaultCellStyle.ForeColor,
                    TextFormatFlags.Right | TextFormatFlags.VerticalCenter);
            Controls.Add(grid);
        }

        /// <summary>Closes the window without raising WorkbookBeforeClose (Application.Quit).</summary>
        internal void CloseQuietly()
        {
            quiet = true;
            if (!closing)
            {
                Close();
            }
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            closing = true;
            if (!quiet && !application.BeforeClose(book))
            {
                e.Cancel = true;
                closing = false;
            }
            base.OnFormClosing(e);
        }

        private ICell CellAt(int r, int c)
        {
            IRow row = sheet.GetRow(r);
            return row == null ? null : row.GetCell(c);
        }

        private void CellValueNeeded(object sender, DataGridViewCellValueEventArgs e)
        {
            ICell cell = CellAt(e.RowIndex, e.ColumnIndex);
            e.Value = cell == null ? string.Empty : formatter.FormatCellValue(cell);
        }

        private void CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            ICell cell = CellAt(e.RowIndex, e.ColumnIndex);
            if (cell == null)
            {
                return;
            }
            if (cell.CellStyle.FillPattern == FillPattern.SolidForeground)
            {
                e.CellStyle.BackColor = ColorOf(cell.CellStyle.FillForegroundColor, e.CellStyle.BackColor);
            }
            IFont font = cell.CellStyle.GetFont(book.Content);
            if (font.Color != IndexedColors.Automatic.Index && font.Color != IndexedColors.Black.Index)
            {
                e.CellStyle.ForeColor = ColorOf(font.Color, e.CellStyle.ForeColor);
            }
        }

        private Color ColorOf(short index, Color otherwise)
        {
            // Only .xls (HSSF) workbooks get their fill and font colours here; for other formats
            // the default colours stay, whereas Excel shows them.
            HSSFWorkbook hssf = book.Content as HSSFWorkbook;
            HSSFColor color = hssf == null ? null : hssf.GetCustomPalette().GetColor(index);
            if (color == null)
            {
                return otherwise;
            }
            byte[] rgb = color.RGB;
            return Color.FromArgb(rgb[0], rgb[1], rgb[2]);
        }
    }
}
