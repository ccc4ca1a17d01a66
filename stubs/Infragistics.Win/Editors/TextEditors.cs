// Stands in for Infragistics.Win.UltraWinEditors.UltraTextEditor (on TextBox), UltraCheckEditor (on CheckBox) and UltraOptionSet (a panel of radio buttons).
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraTextEditor : TextBox, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private readonly AppearanceSlot appearance;
        private bool pushing;
        public UltraTextEditor()
        {
            appearance = new AppearanceSlot(() => Appearance.ApplyTo(this));
            TextChanged += (s, e) => ValueChanged?.Invoke(this, EventArgs.Empty);
            MouseEnter += (s, e) => MouseEnterElement?.Invoke(this, new UIElementEventArgs(null));
            // A binding formats its value just before it sets it here: that set is not written back.
            DataBindings.CollectionChanged += (s, e) => { var b = e.Element as Binding; if (e.Action == CollectionChangeAction.Add && IsValueBinding(b)) b.Format += (o, f) => pushing = true; };
        }

        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        /// <summary>The text; null for an empty box (the editor is nullable).</summary>
        public object Value { get { return TextLength == 0 ? null : Text; } set { Text = value == null || value is DBNull ? "" : Convert.ToString(value); } }

        /// <summary>A text set from code reaches the bindings that update on validation, as the end of an edit pulls it on Windows.</summary>
        public override string Text
        {
            get { return base.Text; }
            set
            {
                bool fromBinding = pushing, changed = base.Text != (value ?? "");
                pushing = false;
                base.Text = value;
                if (changed && !fromBinding)
                    foreach (Binding b in DataBindings)
                        if (IsValueBinding(b) && b.DataSourceUpdateMode == DataSourceUpdateMode.OnValidation) b.WriteValue();
            }
        }
        private static bool IsValueBinding(Binding b) { return b != null && (b.PropertyName == "Value" || b.PropertyName == "Text"); }
        public bool ShowOverflowIndicator { get; set; }
        public bool UseAppStyling { get; set; } = true;
        public EmbeddableElementDisplayStyle DisplayStyle { get; set; }

        public event EventHandler ValueChanged;
        public event EventHandler<UIElementEventArgs> MouseEnterElement;
    }

    public class UltraCheckEditor : CheckBox, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private readonly AppearanceSlot appearance;
        private EditCheckStyle style;
        public UltraCheckEditor() { appearance = new AppearanceSlot(() => Appearance.ApplyTo(this)); }

        public new Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public Appearance CheckedAppearance { get; set; } = new Appearance();
        public Appearance IndeterminateAppearance { get; set; } = new Appearance();
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
        public bool UseAppStyling { get; set; } = true;
        public EditCheckStyle Style
        {
            get { return style; }
            set { style = value; base.Appearance = value == EditCheckStyle.Button ? System.Windows.Forms.Appearance.Button : System.Windows.Forms.Appearance.Normal; }
        }
    }

    /// <summary>A set of option (radio) buttons, one for each item; the checked item's data value is the value.</summary>
    public class UltraOptionSet : Panel, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private readonly AppearanceSlot appearance;
        private int checkedIndex = -1, pendingIndex = -1;
        private bool building;
        private UIElementBorderStyle borderStyle;

        public UltraOptionSet()
        {
            appearance = new AppearanceSlot(() => Appearance.ApplyTo(this));
            Items.Changed += (s, e) => BuildButtons();
        }

        public ValueListItemsCollection Items { get; } = new ValueListItemsCollection();
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
        public bool UseAppStyling { get; set; } = true;
        public Point ItemOrigin { get; set; }
        public int ItemSpacingVertical { get; set; }
        public int ItemSpacingHorizontal { get; set; }
        public new UIElementBorderStyle BorderStyle
        {
            get { return borderStyle; }
            set { borderStyle = value; base.BorderStyle = value == UIElementBorderStyle.None ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }

        public int CheckedIndex
        {
            get { return checkedIndex; }
            set
            {
                // The designer sets the index before it adds the items: it is kept until they are there.
                if (Items.Count == 0 && value >= 0) { pendingIndex = value; return; }
                if (value < -1 || value >= Items.Count) value = -1;
                if (checkedIndex == value) return;
                checkedIndex = value;
                building = true;
                for (int i = 0; i < Controls.Count; i++) ((RadioButton)Controls[i]).Checked = i == value;
                building = false;
                ValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public ValueListItem CheckedItem
        {
            get { return checkedIndex >= 0 ? Items[checkedIndex] : null; }
            set { CheckedIndex = value == null ? -1 : Items.IndexOf(value); }
        }

        public object Value
        {
            get { return CheckedItem?.DataValue; }
            set { var it = Items.FindByValue(value); CheckedIndex = it == null ? -1 : Items.IndexOf(it); }
        }

        public override string Text { get { return CheckedItem?.DisplayText ?? ""; } set { } }

        public event EventHandler ValueChanged;

        /// <summary>One radio button per item, laid out from ItemOrigin with the item spacing.</summary>
        private void BuildButtons()
        {
            building = true;
            if (pendingIndex >= 0 && pendingIndex < Items.Count) { checkedIndex = pendingIndex; pendingIndex = -1; }
            Controls.Clear();
            int x = ItemOrigin.X, y = ItemOrigin.Y;
            bool vertical = Height >= 2 * (Font.Height + 6) || Width < 120;
            for (int i = 0; i < Items.Count; i++)
            {
                int index = i;
                var size = TextRenderer.MeasureText(Items[i].DisplayText, Font);
                var rb = new RadioButton { Text = Items[i].DisplayText, Location = new Point(x, y), Size = new Size(size.Width + 24, size.Height + 6), Checked = i == checkedIndex };
                rb.CheckedChanged += (s, e) => { if (!building && rb.Checked) CheckedIndex = index; };
                Controls.Add(rb);
                if (vertical) y += size.Height + 6 + ItemSpacingVertical;
                else x += size.Width + 24 + ItemSpacingHorizontal;
            }
            building = false;
            if (checkedIndex >= Items.Count) CheckedIndex = -1;
        }
    }
}
