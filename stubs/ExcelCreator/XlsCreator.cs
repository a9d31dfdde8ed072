// Stand-in for ExcelCreator's XlsCreator: the members the reports (Common.Report) and the report engine
// (Framework.Report's EngineExcel) call, on an .xls workbook read and written by NPOI.
// Addresses: "A1", "E48:W48", or "**Name" for the template cell whose text is "**Name".
// Row and column numbers of RowInsert and PrintArea count from 0.
using System;
using System.Collections.Generic;
using System.IO;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace ExcelCreator
{
    public class XlsCreator
    {
        private const string VariableMark = "**";

        private HSSFWorkbook book;
        private int templateIndex = -1;
        private ISheet sheet;
        private readonly Dictionary<ISheet, Dictionary<string, CellReference>> variables =
            new Dictionary<ISheet, Dictionary<string, CellReference>>();

        /// <summary>Opens the template workbook, or a new workbook with one empty sheet when the
        /// template file is missing. Its first sheet is kept aside as the pattern of each page.</summary>
        public void Open(string templatePath, string sheetName)
        {
            if (!string.IsNullOrEmpty(templatePath) && File.Exists(templatePath))
            {
                using (FileStream stream = File.OpenRead(templatePath))
                {
                    book = new HSSFWorkbook(stream);
                }
            }
            else
            {
                book = new HSSFWorkbook();
                book.CreateSheet(sheetName);
            }
            while (book.NumberOfSheets > 1)
            {
                book.RemoveSheetAt(book.NumberOfSheets - 1);
            }
            book.CloneSheet(0);
            templateIndex = 1;
            book.SetSheetName(templateIndex, "template");
            book.SetSheetHidden(templateIndex, SheetState.Hidden);
            sheet = book.GetSheetAt(0);
            variables.Clear();
        }

        public bool IsOpen
        {
            get { return book != null; }
        }

        /// <summary>Starts the next page: a new sheet made from the template sheet.</summary>
        public void NewPage()
        {
            string name = book.GetSheetName(0) + "_" + (templateIndex + 1).ToString();
            sheet = book.CloneSheet(templateIndex);
            book.SetSheetName(book.GetSheetIndex(sheet), name);
            book.SetSheetOrder(name, templateIndex);
            templateIndex++;
        }

        /// <summary>Writes the workbook without the template sheet and closes it. Variable marks
        /// that were left unfilled are cleared.</summary>
        public void Save(string path)
        {
            book.RemoveSheetAt(templateIndex);
            for (int i = 0; i < book.NumberOfSheets; i++)
            {
                ClearMarks(book.GetSheetAt(i));
            }
            book.SetActiveSheet(0);
            book.SetSelectedTab(0);
            using (FileStream stream = File.Create(path))
            {
                book.Write(stream);
            }
            Close();
        }

        public void Close()
        {
            if (book != null)
            {
                book.Close();
            }
            book = null;
            sheet = null;
            variables.Clear();
        }

        public XlsCell Cell(string address)
        {
            if (address.StartsWith(VariableMark))
            {
                CellReference at = FindVariable(address.Substring(VariableMark.Length));
                return new XlsCell(sheet, at.Row, at.Col, at.Row, at.Col);
            }
            string[] ends = address.Split(':');
            CellReference first = new CellReference(ends[0]);
            CellReference last = ends.Length > 1 ? new CellReference(ends[1]) : first;
            return new XlsCell(sheet, first.Row, first.Col, last.Row, last.Col);
        }

        /// <summary>Inserts count empty rows before row (from 0); the rows below move down.</summary>
        public void RowInsert(int row, int count)
        {
            if (count <= 0)
            {
                return;
            }
            if (row <= sheet.LastRowNum)
            {
                sheet.ShiftRows(row, sheet.LastRowNum, count, true, false);
            }
            Dictionary<string, CellReference> found = Variables();
            foreach (string name in new List<string>(found.Keys))
            {
                CellReference at = found[name];
                if (at.Row >= row)
                {
                    found[name] = new CellReference(at.Row + count, at.Col);
                }
            }
        }

        /// <summary>Sets the print area of the current sheet (columns x1-x2, rows y1-y2, from 0).</summary>
        public void PrintArea(int x1, int y1, int x2, int y2)
        {
            book.SetPrintArea(book.GetSheetIndex(sheet), x1, x2, y1, y2);
        }

        private Dictionary<string, CellReference> Variables()
        {
            Dictionary<string, CellReference> found;
            if (variables.TryGetValue(sheet, out found))
            {
                return found;
            }
            found = new Dictionary<string, CellReference>();
            foreach (IRow row in AllRows(sheet))
            {
                foreach (ICell cell in row)
                {
                    if (cell.CellType == CellType.String && cell.StringCellValue.StartsWith(VariableMark))
                    {
                        found[cell.StringCellValue.Substring(VariableMark.Length)] = new CellReference(cell.RowIndex, cell.ColumnIndex);
                    }
                }
            }
            variables[sheet] = found;
            return found;
        }

        /// <summary>A variable that the sheet lacks (a missing or plain template) gets a new line
        /// below the last one: its name in column A, its value in column B.</summary>
        private CellReference FindVariable(string name)
        {
            Dictionary<string, CellReference> found = Variables();
            CellReference at;
            if (!found.TryGetValue(name, out at))
            {
                int row = sheet.PhysicalNumberOfRows == 0 ? 0 : sheet.LastRowNum + 1;
                sheet.CreateRow(row).CreateCell(0).SetCellValue(name);
                at = new CellReference(row, 1);
                found[name] = at;
            }
            return at;
        }

        private static IEnumerable<IRow> AllRows(ISheet target)
        {
            List<IRow> rows = new List<IRow>();
            System.Collections.IEnumerator e = target.GetRowEnumerator();
            while (e.MoveNext())
            {
                rows.Add((IRow)e.Current);
            }
            return rows;
        }

        private static void ClearMarks(ISheet target)
        {
            foreach (IRow row in AllRows(target))
            {
                foreach (ICell cell in row)
                {
                    if (cell.CellType == CellType.String && cell.StringCellValue.StartsWith(VariableMark))
                    {
                        cell.SetCellValue(string.Empty);
                    }
                }
            }
        }
    }
}
