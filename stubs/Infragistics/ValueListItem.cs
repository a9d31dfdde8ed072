// Stand-in for Infragistics.Win.ValueListItem and its collection: an item of an option set or
// list (value, text shown, looks).
using System;
using System.Collections.ObjectModel;

namespace Infragistics.Win
{
    public class ValueListItem
    {
        public ValueListItem()
        {
        }

        public ValueListItem(object dataValue, string displayText)
        {
            DataValue = dataValue;
            DisplayText = displayText;
        }

        public object DataValue { get; set; }

        public string DisplayText { get; set; }

        public Appearance Appearance { get; set; }

        // The item's own check mark (an option set tells its choice by CheckedIndex).
        public System.Windows.Forms.CheckState CheckState { get; set; }

        public override string ToString()
        {
            return DisplayText ?? (DataValue == null ? string.Empty : DataValue.ToString());
        }
    }

    public class ValueListItemsCollection : Collection<ValueListItem>
    {
        /// <summary>Raised when items are added or removed, so that the owning control rebuilds.</summary>
        public event EventHandler Changed;

        protected override void InsertItem(int index, ValueListItem item)
        {
            base.InsertItem(index, item);
            OnChanged();
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            OnChanged();
        }

        protected override void ClearItems()
        {
            base.ClearItems();
            OnChanged();
        }

        public void AddRange(ValueListItem[] items)
        {
            foreach (ValueListItem item in items)
            {
                Add(item);
            }
        }

        private void OnChanged()
        {
            EventHandler handler = Changed;
            if (handler != null)
            {
                handler(this, EventArgs.Empty);
            }
        }
    }
}
