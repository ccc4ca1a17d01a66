// Stands in for the value editors of Infragistics.Win.UltraWinEditors (UltraNumericEditor on NumericUpDown, UltraDateTimeEditor on DateTimePicker, UltraColorPicker on Button), Infragistics.Win.UltraWinSchedule.UltraCalendarCombo (on DateTimePicker) and Infragistics.Win.UltraWinProgressBar.UltraProgressBar (on ProgressBar).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraNumericEditor : NumericUpDown
    {
        private readonly AppearanceSlot appearance;
        public UltraNumericEditor()
        {
            appearance = new AppearanceSlot(() => Appearance.ApplyTo(this));
            Minimum = decimal.MinValue; Maximum = decimal.MaxValue;
        }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public bool UseAppStyling { get; set; } = true;
        public new object Value { get { return base.Value; } set { base.Value = value == null || value is DBNull ? 0 : Convert.ToDecimal(value); } }
        /// <summary>A .NET number format; the editor shows as many decimals as it asks for.</summary>
        public string FormatString
        {
            get { return formatString; }
            set
            {
                formatString = value;
                int dot = value == null ? -1 : value.IndexOf('.');
                DecimalPlaces = dot < 0 ? 0 : value.Substring(dot + 1).TakeWhile(ch => ch == '0' || ch == '#').Count();
                ThousandsSeparator = value != null && value.Contains(",");
            }
        }
        private string formatString;
        public object MinValue { get { return Minimum; } set { Minimum = Convert.ToDecimal(value); } }
        public object MaxValue { get { return Maximum; } set { Maximum = Convert.ToDecimal(value); } }
    }

    public class UltraDateTimeEditor : DateTimePicker, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private readonly AppearanceSlot appearance;
        private bool empty;
        public UltraDateTimeEditor()
        {
            appearance = new AppearanceSlot(() => Appearance.ApplyTo(this));
            CustomFormat = " ";
            KeyDown += (s, e) => { if (e.KeyCode == Keys.Delete) Value = null; };
        }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public bool UseAppStyling { get; set; } = true;
        public EmbeddableElementDisplayStyle DisplayStyle { get; set; }
        /// <summary>The date; null when the box is empty (set so, or cleared with Delete: the editor is nullable). An empty box shows blank.</summary>
        public new object Value
        {
            get { return empty ? null : (object)base.Value; }
            set
            {
                if (value == null || value is DBNull)
                {
                    if (empty) return;
                    empty = true;
                    Format = DateTimePickerFormat.Custom;
                    base.OnValueChanged(EventArgs.Empty);
                }
                else if (empty && base.Value == Convert.ToDateTime(value)) OnValueChanged(EventArgs.Empty);
                else base.Value = Convert.ToDateTime(value);
            }
        }
        public DateTime DateTime { get { return base.Value; } set { Value = value; } }

        protected override void OnValueChanged(EventArgs eventargs)
        {
            if (empty) { empty = false; Format = DateTimePickerFormat.Long; }
            base.OnValueChanged(eventargs);
        }
    }

    public enum ColorPickerStyle { Default }

    /// <summary>A button that shows its colour and lets the user choose another.</summary>
    public class UltraColorPicker : Button, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private Color color = Color.Black;
        public UltraColorPicker() { Click += (s, e) => Choose(); }
        public Color Color { get { return color; } set { color = value; BackColor = value; Text = value.IsEmpty ? "" : value.IsNamedColor ? value.Name : ColorTranslator.ToHtml(value); ColorChanged?.Invoke(this, EventArgs.Empty); } }
        public object Value { get { return Color; } set { Color = value is Color c ? c : value == null || value is DBNull ? Color.Empty : ColorTranslator.FromHtml(value.ToString()); } }
        public ColorPickerStyle Style { get; set; }
        public Appearance NullTextAppearance { get; set; } = new Appearance();
        public UIElementBorderStyle BorderStyle { get; set; }
        public bool UseAppStyling { get; set; } = true;
        public event EventHandler ColorChanged;

        private void Choose()
        {
            using (var d = new ColorDialog { Color = color, FullOpen = true })
                if (d.ShowDialog(FindForm()) == DialogResult.OK) Color = d.Color;
        }
    }
}

namespace Infragistics.Win.UltraWinSchedule
{
    public class UltraCalendarCombo : DateTimePicker, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private readonly AppearanceSlot appearance;
        public UltraCalendarCombo() { appearance = new AppearanceSlot(() => Appearance.ApplyTo(this)); base.Format = DateTimePickerFormat.Short; }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public int NonAutoSizeHeight { get; set; }
        /// <summary>A date format ("MMM yyyy" …) shown as the picker's custom format.</summary>
        public new string Format
        {
            get { return base.Format == DateTimePickerFormat.Custom ? CustomFormat : null; }
            set { if (string.IsNullOrEmpty(value)) base.Format = DateTimePickerFormat.Short; else { CustomFormat = value; base.Format = DateTimePickerFormat.Custom; } }
        }
        public List<CalendarCombo.DateButton> DateButtons { get; } = new List<CalendarCombo.DateButton>();
        private bool hasValue, clearing;

        /// <summary>The chosen date, or null until a date is set or picked.</summary>
        public new object Value
        {
            get { return hasValue ? (object)base.Value : null; }
            set
            {
                if (value == null || value is DBNull)
                {
                    if (!hasValue) return;
                    hasValue = false;
                    clearing = true;
                    try { base.OnValueChanged(EventArgs.Empty); } finally { clearing = false; }
                    return;
                }
                hasValue = true;
                base.Value = Convert.ToDateTime(value);
            }
        }

        protected override void OnValueChanged(EventArgs eventargs)
        {
            if (!clearing) hasValue = true;
            base.OnValueChanged(eventargs);
        }
    }
}

namespace Infragistics.Win.UltraWinSchedule.CalendarCombo
{
    public enum DateButtonType { Today, None, Custom }

    public class DateButton
    {
        public DateButtonType Type { get; set; }
        public string Caption { get; set; }
    }
}

namespace Infragistics.Win.UltraWinProgressBar
{
    public enum ProgressBarStyle { Default, Continuous }

    public class UltraProgressBar : System.Windows.Forms.ProgressBar
    {
        private ProgressBarStyle style;
        public UltraProgressBar() { }
        public new ProgressBarStyle Style
        {
            get { return style; }
            set { style = value; base.Style = value == ProgressBarStyle.Continuous ? System.Windows.Forms.ProgressBarStyle.Continuous : System.Windows.Forms.ProgressBarStyle.Blocks; }
        }
        public string PercentFormat { get; set; }
        public bool TextVisible { get; set; } = true;
        public Appearance FillAppearance { get; set; } = new Appearance();
        public bool UseAppStyling { get; set; } = true;
    }
}

namespace Infragistics.Win.UltraColorPalette
{
    public enum ColorPickerEditorStyle { Default, ColorTextAndSelect }
}

namespace Infragistics.Win.UltraWinScrollBar
{
    public enum ScrollBarViewStyle { Default, Standard, Office2007, Office2010, Office2013 }
    /// <summary>The look of a control's scroll bars.</summary>
    public class ScrollBarLook { public ScrollBarViewStyle ViewStyle { get; set; } }
}
