// Stands in for Infragistics.Win.UltraWinEditors.UltraComboEditor on ComboBox: value-list items (data value and text) or a bound list, the selected item's value, checked items.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class CheckedListSettings
    {
        public CheckStyle CheckBoxStyle { get; set; }
        public EditorWithComboValueSource EditorValueSource { get; set; }
    }

    public class UltraComboEditor : ComboBox, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private readonly AppearanceSlot appearance;
        private DropDownStyle dropDownStyle;
        private AutoCompleteMode autoCompleteMode;
        private object lastValue;
        private bool binding;
        private readonly HashSet<ValueListItem> checkedItems = new HashSet<ValueListItem>();

        public UltraComboEditor()
        {
            appearance = new AppearanceSlot(() => Appearance.ApplyTo(this));
            Items.Changed += (s, e) => SyncItems();
            SelectedIndexChanged += (s, e) => { if (IsChecking) ToggleChecked(); RaiseValueChanged(); };
            TextChanged += (s, e) => RaiseValueChanged();
            DropDown += (s, e) => BeforeDropDown?.Invoke(this, new CancelEventArgs());
        }

        public new ValueListItemsCollection Items { get; } = new ValueListItemsCollection();
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public bool UseAppStyling { get; set; } = true;
        public bool ShowOverflowIndicator { get; set; }
        public bool LimitToList { get; set; }
        public EmbeddableElementDisplayStyle DisplayStyle { get; set; }
        public ValueListSortStyle SortStyle { get; set; }
        public DropDownResizeHandleStyle DropDownResizeHandleStyle { get; set; }
        public UIElementButtonStyle ButtonStyle { get; set; }
        public int DropDownListWidth { get { return DropDownWidth; } set { if (value > 0) DropDownWidth = value; } }
        public CheckedListSettings CheckedListSettings { get; } = new CheckedListSettings();

        public new DropDownStyle DropDownStyle
        {
            get { return dropDownStyle; }
            set { dropDownStyle = value; base.DropDownStyle = value == DropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; }
        }

        public new AutoCompleteMode AutoCompleteMode
        {
            get { return autoCompleteMode; }
            set
            {
                autoCompleteMode = value;
                base.AutoCompleteSource = AutoCompleteSource.ListItems;
                base.AutoCompleteMode = value == AutoCompleteMode.Append ? System.Windows.Forms.AutoCompleteMode.Append
                    : value == AutoCompleteMode.Suggest ? System.Windows.Forms.AutoCompleteMode.Suggest
                    : value == AutoCompleteMode.SuggestAppend ? System.Windows.Forms.AutoCompleteMode.SuggestAppend : System.Windows.Forms.AutoCompleteMode.None;
            }
        }

        public new ValueListItem SelectedItem
        {
            get { return DataSource == null ? base.SelectedItem as ValueListItem : null; }
            set { base.SelectedItem = value; }
        }

        /// <summary>The selected item's data value (the bound ValueMember when bound); the typed text when no item is selected.</summary>
        public object Value
        {
            get
            {
                if (IsChecking) return CheckedItems.Select(i => i.DataValue).ToList();
                if (DataSource != null) return SelectedIndex >= 0 ? (string.IsNullOrEmpty(ValueMember) ? base.SelectedItem : SelectedValue) : NullOrText();
                var it = base.SelectedItem as ValueListItem;
                return it != null ? it.DataValue : NullOrText();
            }
            set
            {
                if (value == null || value is DBNull) { SelectedIndex = -1; if (base.DropDownStyle != ComboBoxStyle.DropDownList) Text = ""; return; }
                if (DataSource != null)
                {
                    if (!string.IsNullOrEmpty(ValueMember)) { SelectedValue = value; if (SelectedIndex >= 0) return; }
                    int i = FindStringExact(Convert.ToString(value));
                    if (i >= 0) { SelectedIndex = i; return; }
                }
                else
                {
                    var it = Items.FindByValue(value);
                    if (it != null) { base.SelectedItem = it; return; }
                    int i = FindStringExact(Convert.ToString(value));
                    if (i >= 0) { SelectedIndex = i; return; }
                }
                SelectedIndex = -1;
                if (base.DropDownStyle != ComboBoxStyle.DropDownList) Text = Convert.ToString(value);
            }
        }

        /// <summary>The items whose check box is checked (when CheckBoxStyle is CheckBox).</summary>
        public List<ValueListItem> CheckedItems { get { return Items.Where(i => checkedItems.Contains(i)).ToList(); } }

        /// <summary>Clears the value and the text.</summary>
        public void Clear() { SelectedIndex = -1; Text = ""; }

        public event CancelEventHandler BeforeDropDown;
        public event EventHandler ValueChanged;

        private bool IsChecking { get { return CheckedListSettings.CheckBoxStyle == CheckStyle.CheckBox && DataSource == null; } }

        private object NullOrText()
        {
            if (base.DropDownStyle == ComboBoxStyle.DropDownList || string.IsNullOrEmpty(Text)) return null;
            return Text;
        }

        /// <summary>Choosing an item of a checked list toggles its check; the text lists the checked items.</summary>
        private void ToggleChecked()
        {
            var it = base.SelectedItem as ValueListItem;
            if (it == null) return;
            if (!checkedItems.Remove(it)) checkedItems.Add(it);
            BeginInvokeSafe(() => { SelectedIndex = -1; Text = string.Join(", ", CheckedItems.Select(i => i.DisplayText)); });
        }

        private void BeginInvokeSafe(Action a) { if (IsHandleCreated) BeginInvoke(a); else a(); }

        /// <summary>The value is the editor's own: binding a list selects no item but the one of the value it had.</summary>
        protected override bool AllowSelection => false;

        protected override void SetItemsCore(System.Collections.IList value) { Rebind(() => base.SetItemsCore(value)); }
        protected override void OnDataSourceChanged(EventArgs e) { Rebind(() => base.OnDataSourceChanged(e)); }

        private void Rebind(Action bind)
        {
            bool outer = !binding;
            binding = true;
            try { bind(); Value = lastValue; }
            finally { binding = !outer; }
            if (outer) RaiseValueChanged();
        }

        private void RaiseValueChanged()
        {
            if (binding) return;
            var v = Value;
            if (v is System.Collections.IList || !Equals(v, lastValue)) { lastValue = v; ValueChanged?.Invoke(this, EventArgs.Empty); }
        }

        private void SyncItems()
        {
            if (DataSource != null) return;
            var sel = base.SelectedItem;
            BeginUpdate();
            base.Items.Clear();
            IEnumerable<ValueListItem> items = Items;
            if (SortStyle == ValueListSortStyle.Ascending) items = items.OrderBy(i => i.DisplayText);
            else if (SortStyle == ValueListSortStyle.Descending) items = items.OrderByDescending(i => i.DisplayText);
            base.Items.AddRange(items.Cast<object>().ToArray());
            checkedItems.IntersectWith(Items);
            if (sel != null && base.Items.Contains(sel)) base.SelectedItem = sel;
            EndUpdate();
        }
    }
}
