// Stand-in for the cell editors of the ElTabelle grid (GrapeCity.Win.ElTabelle.Editors): what kind
// of cell a column or cell shows, with the items of its drop-down.
using System;
using System.Collections;
using System.Drawing;

namespace GrapeCity.Win.ElTabelle.Editors
{
    public enum TextBoxStyle { TextBox, Flat }

    public enum DropDownItemsStyle { Comment, ListViewStyle }

    public enum Visibility { NotShown, Always }

    [Serializable]
    public abstract class GridEditor { }

    [Serializable]
    public class TextEditor : GridEditor
    {
        public bool MultiLine { get; set; }
        public bool ReadOnly { get; set; }
    }

    [Serializable]
    public class CheckBoxEditor : GridEditor { }

    [Serializable]
    public class ButtonEditor : GridEditor
    {
        public string Text { get; set; }
    }

    [Serializable]
    public class LinkLabelEditor : GridEditor
    {
        public string Text { get; set; }
        public string LinkString { get; set; }
    }

    [Serializable]
    public class ComboItem
    {
        public object Content { get; set; }
        public string Description { get; set; }
        public Image Image { get; set; }
        public bool Visible { get; set; } = true;
        public override string ToString() => Convert.ToString(Content);
    }

    // The items of a combo editor: strings or ComboItems.
    [Serializable]
    public class ComboItemCollection : CollectionBase
    {
        public object this[int index] => List[index];
        public int Add(object item) => List.Add(item);
    }

    [Serializable]
    public class ComboBoxEditor : GridEditor
    {
        public ComboItemCollection Items { get; } = new ComboItemCollection();
        public bool Editable { get; set; } = true;
        public int MaxDropDownItems { get; set; } = 8;
    }

    [Serializable]
    public class SuperiorComboEditor : GridEditor
    {
        public SuperiorComboItems Items { get; } = new SuperiorComboItems();
        public bool Editable { get; set; } = true;
        public int ImageWidth { get; set; }
        public Visibility ShowDropDown { get; set; }
        public TextBoxStyle TextBoxStyle { get; set; }
        public DropDownItemsStyle DropDownItemsStyle { get; set; }
        // The text of the item last chosen in the cell.
        public string SelectedText { get; set; } = "";

        public ComboItem[] FindAllStringExact(object text)
        {
            var found = new ArrayList();
            foreach (ComboItem item in Items) if (Convert.ToString(item.Content) == Convert.ToString(text)) found.Add(item);
            return (ComboItem[])found.ToArray(typeof(ComboItem));
        }
    }

    [Serializable]
    public class SuperiorComboItems : ComboItemCollection
    {
        public new ComboItem this[int index] => (ComboItem)List[index];
    }

    public class DropCloseEventArgs : EventArgs
    {
        public DropCloseEventArgs(object value) { Value = value; }
        public object Value { get; }
    }
}
