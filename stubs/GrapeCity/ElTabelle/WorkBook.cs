// Stand-in for the ElTabelle WorkBook: the frame that holds one or more sheets and shows the active one.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace GrapeCity.Win.ElTabelle
{
    public class WorkBook : Control
    {
        public WorkBook() { Sheets = new SheetCollection(this); }

        public SheetCollection Sheets { get; }

        public Sheet ActiveSheet => Sheets.Count == 0 ? null : Sheets[Math.Min(ActiveSheetIndex, Sheets.Count - 1)];

        int activeSheetIndex;
        public int ActiveSheetIndex
        {
            get => activeSheetIndex;
            set { activeSheetIndex = value; for (int i = 0; i < Sheets.Count; i++) Sheets[i].Visible = i == value; }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is Sheet sheet) { sheet.Dock = DockStyle.Fill; sheet.Visible = Sheets.Count == ActiveSheetIndex + 1; }
        }

        // The book lays its sheets out: a designer's Anchor set on a sheet after adding it undoes its Dock.
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            foreach (Control c in Controls) if (c is Sheet) c.Bounds = ClientRectangle;
        }

        public bool AutoCalculate { get; set; }
        public bool KeepHighlighted { get; set; }
        public bool ProcessTabKey { get; set; }
        public bool Redraw { get; set; } = true;
        public ScrollBars ScrollBars { get; set; }
        public ScrollBarStyle ScrollBarStyle { get; set; }
        public ScrollOnThumbTrack ScrollOnThumbTrack { get; set; }
        public bool ShowTabs { get; set; }
        public Font TabFont { get; set; }
        public int TabsAreaWidth { get; set; }
        public TabStyle TabStyle { get; set; }

        /// <summary>
        /// BeginUpdate only clears Redraw, and nothing here reads Redraw, so the sheets still paint
        /// between the two calls; a real BeginUpdate holds drawing back until EndUpdate.
        /// </summary>
        public void BeginUpdate() { Redraw = false; }
        public void EndUpdate() { Redraw = true; Invalidate(true); }
    }

    public class SheetCollection : IEnumerable
    {
        readonly WorkBook book;
        internal SheetCollection(WorkBook book) { this.book = book; }

        ArrayList List()
        {
            var sheets = new ArrayList();
            foreach (Control c in book.Controls) if (c is Sheet) sheets.Add(c);
            return sheets;
        }

        public Sheet this[int index] => (Sheet)List()[index];
        public int Count => List().Count;
        public void Add(Sheet sheet) => book.Controls.Add(sheet);
        public void RemoveAt(int index) => book.Controls.Remove(this[index]);
        public IEnumerator GetEnumerator() => List().GetEnumerator();
    }
}
