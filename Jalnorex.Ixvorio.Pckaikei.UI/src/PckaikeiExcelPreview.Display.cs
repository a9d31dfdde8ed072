/*
 * Fills the first worksheet of the template at filePath with the cells of datasource, from row 2
 * down, and colors each row whose matching row on jalnorexSheet has a background color. It then
 * shows Excel with the title titleName. The five COM objects it opens are kept in comList.
 * excel_WorkbookBeforeClose is attached before the window appears.
 */
using System;
using System.Drawing;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    public partial class PckaikeiExcelPreview
    {
        /// <summary>
        /// Excel があるかを、実際に Excel.Application を作れるかで調べます
        /// (COM のない環境では ProgId の型検索が使えないため)。
        /// </summary>
        private static bool ExcelInstalled()
        {
            // Any failure to create the object is reported as false instead of being thrown.
            try { return Microsoft.VisualBasic.Interaction.CreateObject("Excel.Application", "") != null; }
            catch (Exception) { return false; }
        }

        /// <summary>
        /// テンプレートを開き、SetOutPutData で取った行を2行目から書き、誤りのある行(背景色のある行)
        /// に色を付けて Excel を表示します。閉じると excel_WorkbookBeforeClose が後始末をします。
        /// </summary>
        public bool DoPreview()
        {
            excel = (Excel.Application)Microsoft.VisualBasic.Interaction.CreateObject("Excel.Application", "");
            books = excel.Workbooks;
            book = books.Open(filePath);
            sheets = book.Worksheets;
            sheet = (Excel.Worksheet)sheets[1];
            comList.AddRange(new object[] { sheet, sheets, book, books, excel });
            // The values are gathered into one rows × columns array and written to the range in a
            // single assignment. For 3 rows and 4 columns they land in rows 2 to 4, columns 1 to
            // 4, and row 1 is left as it is.
            Array val = Array.CreateInstance(typeof(object), datasource.Rows.Count, datasource.Columns.Count);
            for (int r = 0; r < datasource.Rows.Count; r++)
            {
                for (int c = 0; c < datasource.Columns.Count; c++) SetValue(r, c, ref val);
                // Coloring goes by the data row index r, so the rows of jalnorexSheet must line up
                // one to one with the rows of datasource.
                if (jalnorexSheet.Rows[r].BackColor != Color.Empty) SetRowColor(r);
            }
            // With no rows the range would end at row 1, above its start row 2, so the write is
            // skipped.
            if (datasource.Rows.Count > 0)
            {
                sheet.get_Range(sheet.Cells[2, 1], sheet.Cells[datasource.Rows.Count + 1, datasource.Columns.Count]).Value2 = val;
            }
            excel.Caption = titleName;
            excel.WorkbookBeforeClose += excel_WorkbookBeforeClose;
            excel.Visible = true;
            isOpen = true;
            return true;
        }
    }
}
