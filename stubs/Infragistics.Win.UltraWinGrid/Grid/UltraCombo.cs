// Stands in for Infragistics.Win.UltraWinGrid.UltraCombo on ComboBox: a drop-down bound to a list (DisplayMember shown, ValueMember as value) whose rows and columns the code reads through DisplayLayout and Rows.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraCombo : ComboBox, ISupportInitialize
    {
        private readonly AppearanceSlot appearance;
        private UltraComboStyle dropDownStyle;
        private AutoCompleteMode autoCompleteMode;
        private RowsCollection rows;
        private object lastValue;
        private bool refilling;

        public UltraCombo()
        {
            appearance = new AppearanceSlot(() => Appearance.ApplyTo(this));
            DisplayLayout = new UltraGridLayout();
            DataSourceChanged += (s, e) => BindLayout();
            DisplayMemberChanged += (s, e) => BindLayout();
            SelectedIndexChanged += (s, e) => RaiseValueChanged();
            TextChanged += (s, e) => RaiseValueChanged();
            DropDown += (s, e) => BeforeDropDown?.Invoke(this, new CancelEventArgs());
        }

        public UltraGridLayout DisplayLayout { get; }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public object CalcManager { get; set; }
        public bool LimitToList { get; set; }
        public bool UseAppStyling { get; set; } = true;
        public EmbeddableElementDisplayStyle DisplayStyle { get; set; }

        public new UltraComboStyle DropDownStyle
        {
            get { return dropDownStyle; }
            set { dropDownStyle = value; base.DropDownStyle = value == UltraComboStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; }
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

        /// <summary>The selected row's ValueMember value; the typed text when no row is selected.</summary>
        public object Value
        {
            get
            {
                if (SelectedIndex >= 0) return string.IsNullOrEmpty(ValueMember) ? SelectedItem : SelectedValue;
                return base.DropDownStyle == ComboBoxStyle.DropDownList || string.IsNullOrEmpty(Text) ? null : Text;
            }
            set
            {
                if (value == null || value is DBNull) { SelectedIndex = -1; return; }
                if (!string.IsNullOrEmpty(ValueMember) && DataSource != null) { SelectedValue = value; if (SelectedIndex >= 0) return; }
                int i = FindStringExact(Convert.ToString(value));
                SelectedIndex = i;
                if (i < 0 && base.DropDownStyle != ComboBoxStyle.DropDownList) Text = Convert.ToString(value);
            }
        }

        public RowsCollection Rows
        {
            get
            {
                if (rows != null) return rows;
                var band = DisplayLayout.Bands.Count > 0 ? DisplayLayout.Bands[0] : null;
                var list = new List<UltraGridRow>();
                if (band != null) foreach (var item in Items) list.Add(new UltraGridRow(band, item, null));
                return rows = new RowsCollection(band, list, null, 0, null);
            }
        }

        public UltraGridRow SelectedRow
        {
            get { return SelectedIndex >= 0 && SelectedIndex < Rows.Count ? Rows[SelectedIndex] : null; }
            set { SelectedIndex = value == null ? -1 : Rows.IndexOf(value); }
        }

        public UltraGridRow ActiveRow { get { return SelectedRow; } set { SelectedRow = value; } }

        public event EventHandler ValueChanged;
        public event EventHandler<RowSelectedEventArgs> RowSelected;
        public event CancelEventHandler BeforeDropDown;

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The selection is the combo's own: the list's position (shared by the combos on one binding source) chooses no row.</summary>
        protected override bool AllowSelection => false;

        /// <summary>A refilled list keeps the row whose value was chosen, as the real combo does.</summary>
        protected override void SetItemsCore(IList value)
        {
            refilling = true;
            try
            {
                base.SetItemsCore(value);
                BindLayout();
                if (lastValue != null && !string.IsNullOrEmpty(ValueMember)) SelectedValue = lastValue;
            }
            finally { refilling = false; }
        }

        private void RaiseValueChanged()
        {
            if (refilling) return;
            var v = Value;
            if (Equals(v, lastValue)) return;
            lastValue = v;
            ValueChanged?.Invoke(this, EventArgs.Empty);
            RowSelected?.Invoke(this, new RowSelectedEventArgs(SelectedRow));
        }

        /// <summary>The columns of the bound list's items, so that code can hide and size them.</summary>
        private void BindLayout()
        {
            rows = null;
            var props = ListBindingHelper.GetListItemProperties(DataSource);
            var band = DisplayLayout.BandsSerializer.Count > 0 ? DisplayLayout.BandsSerializer[0] : new UltraGridBand(ListBindingHelper.GetListName(DataSource, null), -1);
            band.Layout = DisplayLayout;
            foreach (PropertyDescriptor p in props)
            {
                var col = band.Columns.Find(p.Name);
                if (col == null) { col = new UltraGridColumn(p.Name); band.Columns.Insert(col); }
                col.Property = p;
            }
            DisplayLayout.Bands.Set(new[] { band });
        }
    }

    public class RowSelectedEventArgs : EventArgs
    {
        public RowSelectedEventArgs(UltraGridRow row) { Row = row; }
        public UltraGridRow Row { get; }
    }
}
