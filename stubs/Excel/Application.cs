// Stand-in for Excel.Application, made by CreateObject("Excel.Application") through its ProgId:
// Workbooks, Visible (shows the active workbook in a window), Caption, Quit and the
// WorkbookBeforeClose event (raised when that window closes).
using System.Runtime.InteropServices;

namespace Excel
{
    public delegate void AppEvents_WorkbookBeforeCloseEventHandler(Workbook Wb, ref bool Cancel);

    [ProgId("Excel.Application")]
    public class Application
    {
        private readonly Workbooks workbooks;
        private PreviewWindow window;
        private bool visible;

        public Application()
        {
            workbooks = new Workbooks(this);
        }

        public event AppEvents_WorkbookBeforeCloseEventHandler WorkbookBeforeClose;

        public Workbooks Workbooks
        {
            get { return workbooks; }
        }

        public Workbook ActiveWorkbook
        {
            get { return workbooks.Count == 0 ? null : workbooks[workbooks.Count]; }
        }

        public string Caption { get; set; }

        public bool DisplayAlerts { get; set; }

        /// <summary>True shows the active workbook's first sheet in a window; false hides it.</summary>
        public bool Visible
        {
            get
            {
                return visible;
            }
            set
            {
                visible = value;
                if (value && window == null && ActiveWorkbook != null)
                {
                    window = new PreviewWindow(this, ActiveWorkbook);
                    window.Show();
                }
                else if (!value && window != null)
                {
                    window.Hide();
                }
            }
        }

        /// <summary>Closes the window and the workbooks, without asking.</summary>
        public void Quit()
        {
            if (window != null)
            {
                PreviewWindow closing = window;
                window = null;
                closing.CloseQuietly();
            }
            workbooks.Clear();
            visible = false;
        }

        /// <summary>Asks the handlers whether the workbook may close; true when none cancels.</summary>
        internal bool BeforeClose(Workbook book)
        {
            bool cancel = false;
            AppEvents_WorkbookBeforeCloseEventHandler handler = WorkbookBeforeClose;
            if (handler != null)
            {
                handler(book, ref cancel);
            }
            if (!cancel)
            {
                window = null;
            }
            return !cancel;
        }
    }
}
