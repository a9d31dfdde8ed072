// Stand-in for the InputMan combo box (Combo), built on ComboBox: items are ComboItems with a
// Content (shown) and a Value; a combo bound to a DataSource holds its rows as such items too.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace GrapeCity.Win.Input
{
    public class ComboItemCollection : ListItemCollectionBase
    {
        readonly ComboBox owner;
        internal ComboItemCollection(ComboBox owner) { this.owner = owner; }

        public ComboItem this[int index] => (ComboItem)List[index];
        public int Add(ComboItem item) => List.Add(item);
        public int Add(string text) => List.Add(new ComboItem { Content = text, Value = text });
        public void AddRange(ComboItem[] items) { foreach (ComboItem item in items) List.Add(item); }
        public int IndexOf(ComboItem item) => List.IndexOf(item);
        public void Remove(ComboItem item) => List.Remove(item);

        // A bound combo's rows, as ComboItems: data binding has put the rows in the box itself.
        internal void Bind(IList rows, Func<object, ComboItem> item)
        {
            InnerList.Clear();
            foreach (object row in rows) InnerList.Add(item(row));
        }

        protected override void OnInsertComplete(int index, object value) => owner.Items.Insert(index, value);
        protected override void OnRemoveComplete(int index, object value) => owner.Items.RemoveAt(index);
        protected override void OnClearComplete() => owner.Items.Clear();
    }

    public class Combo : ComboBox, ISupportInitialize
    {
        public Combo() { Items = new ComboItemCollection(this); FitItemHeight(); }

        // Mono's list draws no item whose kanji are taller than the item height, so the height follows the font.
        void FitItemHeight() => ItemHeight = TextRenderer.MeasureText("漢", Font).Height + 3;
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); FitItemHeight(); }

        public event TextChangingEventHandler TextChanging;
        public event EventHandler DropDownClose;

        public new ComboItemCollection Items { get; }

        public new ComboItem SelectedItem
        {
            get => SelectedIndex >= 0 && SelectedIndex < Items.Count ? Items[SelectedIndex] : null;
            set => SelectedIndex = IndexOfItem(value);
        }

        // The text of the chosen item.
        public new string SelectedText => SelectedItem != null ? Convert.ToString(SelectedItem.Content) : Text;

        // The text in the box: the chosen item's Content. Setting it chooses the item with that
        // Content (or a set Value), or, where the box takes typing, puts the text in.
        public string Value
        {
            get => SelectedItem != null ? Convert.ToString(SelectedItem.Content) : Text;
            set
            {
                string text = value ?? "";
                int index = -1;
                for (int i = 0; i < Items.Count && index < 0; i++) if (Convert.ToString(Items[i].Content) == text) index = i;
                for (int i = 0; i < Items.Count && index < 0; i++) if (Items[i].Value != null && Convert.ToString(Items[i].Value) == text) index = i;
                SelectedIndex = index;
                if (index < 0 && DropDownStyle != ComboBoxStyle.DropDownList) Text = text;
            }
        }

        int IndexOfItem(ComboItem item)
        {
            if (item == null) return -1;
            int index = Items.IndexOf(item);
            for (int i = 0; i < Items.Count && index < 0; i++) if (Equals(Items[i].Content, item.Content)) index = i;
            return index;
        }

        // Empties the box: no item chosen.
        public void Clear() { SelectedIndex = -1; Text = ""; }

        public ShortcutCollection Shortcuts { get; set; }
        public ControlEffect ControlEffect { get; set; }
        public AlignVertical TextVAlign { get; set; }
        public AlignHorizontal TextHAlign { get; set; }
        public EditMode EditMode { get; set; }
        public ClipContent ClipContent { get; set; }
        public MaskFormat Format { get; set; }
        public bool AutoConvert { get; set; }
        public bool AutoSelect { get; set; }
        public bool HideSelection { get; set; }
        public char PromptChar { get; set; }
        public TargetMember SortBy { get; set; }
        public SortOrder SortOrder { get; set; }
        public BorderStyle BorderStyle { get; set; }
        public Color SingleBorderColor { get; set; }

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData) =>
            (!DroppedDown && KeyTable.Run(this, Shortcuts, keyData)) || base.ProcessCmdKey(ref msg, keyData);

        protected override void OnDropDownClosed(EventArgs e)
        {
            base.OnDropDownClosed(e);
            DropDownClose?.Invoke(this, e);
        }

        // Text set from code chooses the matching item without the change events; those come from
        // the user's choice and from SelectedIndex/SelectedItem set from code.
        bool quiet;
        public override string Text
        {
            get => base.Text;
            set { quiet = true; try { base.Text = value; } finally { quiet = false; } }
        }

        // TextChanging comes before the choice of another item is kept; a handler may cancel it.
        int lastIndex = -1;
        bool reverting;
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            if (quiet) { lastIndex = SelectedIndex; return; }
            if (reverting) return;
            var args = new TextChangingEventArgs(Convert.ToString(SelectedItem?.Content));
            reverting = true;
            try
            {
                TextChanging?.Invoke(this, args);
                if (args.Cancel) SelectedIndex = lastIndex;
            }
            finally { reverting = false; }
            if (args.Cancel) return;
            lastIndex = SelectedIndex;
            base.OnSelectedIndexChanged(e);
        }

        // A combo filled by data binding (DataSource) has its rows in Items, as an item-filled one.
        protected override void SetItemsCore(IList items)
        {
            base.SetItemsCore(items);
            Items.Bind(items, row => new ComboItem { Content = GetItemText(row), Value = FilterItemOnProperty(row, ValueMember) });
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
