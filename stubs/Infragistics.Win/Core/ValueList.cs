// Stands in for Infragistics.Win.ValueList and ValueListItem: the items (data value and display text) of a drop-down list, an option set or a grid column.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;

namespace Infragistics.Win
{
    public class ValueListItem
    {
        public ValueListItem() { }
        public ValueListItem(object dataValue) { DataValue = dataValue; }
        public ValueListItem(object dataValue, string displayText) { DataValue = dataValue; DisplayText = displayText; }

        private string displayText;
        public object DataValue { get; set; }
        public string DisplayText { get { return displayText ?? Convert.ToString(DataValue); } set { displayText = value; } }
        public Appearance Appearance { get; set; } = new Appearance();
        public object Tag { get; set; }
        public bool CheckState { get; set; }
        public override string ToString() { return DisplayText; }
    }

    public class ValueListItemsCollection : IList, IEnumerable<ValueListItem>
    {
        private readonly List<ValueListItem> list = new List<ValueListItem>();

        /// <summary>Raised after the items changed.</summary>
        public event EventHandler Changed;
        private void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }

        public ValueListItem this[int index] { get { return list[index]; } }
        public int Count { get { return list.Count; } }

        public ValueListItem Add(object dataValue) { return Add(new ValueListItem(dataValue)); }
        public ValueListItem Add(object dataValue, string displayText) { return Add(new ValueListItem(dataValue, displayText)); }
        public ValueListItem Add(ValueListItem item) { list.Add(item); OnChanged(); return item; }
        public void AddRange(ValueListItem[] items) { list.AddRange(items); OnChanged(); }
        public void Clear() { list.Clear(); OnChanged(); }
        public void Remove(ValueListItem item) { list.Remove(item); OnChanged(); }
        public void RemoveAt(int index) { list.RemoveAt(index); OnChanged(); }
        public int IndexOf(ValueListItem item) { return list.IndexOf(item); }
        public bool Contains(ValueListItem item) { return list.Contains(item); }

        /// <summary>The first item whose data value equals the value, else null.</summary>
        public ValueListItem FindByValue(object value)
        {
            foreach (var it in list) if (Equals(it.DataValue, value) || (it.DataValue != null && value != null && it.DataValue.ToString() == value.ToString())) return it;
            return null;
        }

        public IEnumerator<ValueListItem> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
        object IList.this[int index] { get { return list[index]; } set { list[index] = (ValueListItem)value; OnChanged(); } }
        int IList.Add(object value) { Add(value as ValueListItem ?? new ValueListItem(value)); return list.Count - 1; }
        bool IList.Contains(object value) { return value is ValueListItem v && list.Contains(v); }
        int IList.IndexOf(object value) { return value is ValueListItem v ? list.IndexOf(v) : -1; }
        void IList.Insert(int index, object value) { list.Insert(index, (ValueListItem)value); OnChanged(); }
        void IList.Remove(object value) { if (value is ValueListItem v) Remove(v); }
        bool IList.IsFixedSize { get { return false; } }
        bool IList.IsReadOnly { get { return false; } }
        bool ICollection.IsSynchronized { get { return false; } }
        object ICollection.SyncRoot { get { return this; } }
        void ICollection.CopyTo(Array array, int index) { ((ICollection)list).CopyTo(array, index); }
    }

    public class ValueList
    {
        public ValueList() { }
        public ValueList(int key) { }
        public string Key { get; set; }
        public ValueListItemsCollection ValueListItems { get; } = new ValueListItemsCollection();
        public ValueListDisplayStyle DisplayStyle { get; set; }
        public ValueListSortStyle SortStyle { get; set; }
        /// <summary>The index of the item chosen in the list (set by the owner that shows it), or -1.</summary>
        public int SelectedItemIndex { get; set; } = -1;
        public object GetValue(int index) { return index >= 0 && index < ValueListItems.Count ? ValueListItems[index].DataValue : null; }
        public void ResetValueListItems() { ValueListItems.Clear(); }

        /// <summary>The display text of the item with the given data value, else the value as text.</summary>
        public string GetText(object value)
        {
            var it = ValueListItems.FindByValue(value);
            return it != null ? it.DisplayText : Convert.ToString(value);
        }
    }
}
