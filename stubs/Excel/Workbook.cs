// Stand-in for Excel's Workbooks, Workbook and Sheets objects, on a workbook file read by NPOI.
using System.Collections.Generic;
using System.IO;
using NPOI.SS.UserModel;

namespace Excel
{
    public class Workbooks
    {
        private readonly Application application;
        private readonly List<Workbook> books = new List<Workbook>();

        internal Workbooks(Application application)
        {
            this.application = application;
        }

        public int Count
        {
            get { return books.Count; }
        }

        /// <summary>The workbook by its number (from 1).</summary>
        public Workbook this[int index]
        {
            get { return books[index - 1]; }
        }

        /// <summary>Opens a workbook file; the further arguments of Excel's Open are accepted and unused.</summary>
        public Workbook Open(string Filename, params object[] options)
        {
            IWorkbook content;
            using (FileStream stream = new FileStream(Filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            {
                content = WorkbookFactory.Create(stream);
            }
            Workbook book = new Workbook(application, content, Filename);
            books.Add(book);
            return book;
        }

        internal void Remove(Workbook book)
        {
            books.Remove(book);
        }

        internal void Clear()
        {
            books.Clear();
        }
    }

    public class Workbook
    {
        private readonly Application application;
        private readonly Sheets sheets;

        internal Workbook(Application application, IWorkbook content, string fullName)
        {
            this.application = application;
            Content = content;
            FullName = fullName;
            sheets = new Sheets(this);
        }

        internal IWorkbook Content { get; private set; }

        /// <summary>Cell styles made for colour changes, by original style and change.</summary>
        internal Dictionary<string, ICellStyle> Styles { get; } = new Dictionary<string, ICellStyle>();

        public string FullName { get; private set; }

        public string Name
        {
            get { return Path.GetFileName(FullName); }
        }

        public Sheets Worksheets
        {
            get { return sheets; }
        }

        public Sheets Sheets
        {
            get { return sheets; }
        }

        public object ActiveSheet
        {
            get { return sheets[Content.ActiveSheetIndex + 1]; }
        }

        /// <summary>Writes the workbook, with what was set on it, to a file.</summary>
        public void SaveAs(string Filename, params object[] options)
        {
            using (FileStream stream = File.Create(Filename))
            {
                Content.Write(stream, false);
            }
            FullName = Filename;
        }

        /// <summary>Closes the workbook (unsaved changes are dropped).</summary>
        public void Close(params object[] options)
        {
            application.Workbooks.Remove(this);
        }
    }

    public class Sheets
    {
        private readonly Workbook book;

        internal Sheets(Workbook book)
        {
            this.book = book;
        }

        public int Count
        {
            get { return book.Content.NumberOfSheets; }
        }

        /// <summary>A Worksheet by its number (from 1) or its name.</summary>
        public object this[object index]
        {
            get
            {
                ISheet sheet = index is string
                    ? book.Content.GetSheet((string)index)
                    : book.Content.GetSheetAt(System.Convert.ToInt32(index) - 1);
                return new Worksheet(book, sheet);
            }
        }
    }
}
