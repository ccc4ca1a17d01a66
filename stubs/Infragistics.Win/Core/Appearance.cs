// Stands in for Infragistics.Win.Appearance and FontData: the colours, font, image and alignment that a control, a cell or a node is drawn with.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class Appearance
    {
        private Color backColor = Color.Empty, foreColor = Color.Empty;
        private object image;
        private HAlign textHAlign;
        private VAlign textVAlign;

        public Appearance() { FontData = new FontData(this); }
        public Appearance(string key) : this() { Key = key; }

        /// <summary>A copy of this appearance: every setting, no handlers.</summary>
        public Appearance Clone()
        {
            var copy = (Appearance)MemberwiseClone();
            copy.Changed = null;
            copy.FontData = new FontData(copy);
            copy.FontData.CopyFrom(FontData);
            return copy;
        }

        /// <summary>Raised when a setting that changes how the owner draws is changed.</summary>
        public event EventHandler Changed;
        public void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }

        public string Key { get; set; }
        public Color BackColor { get { return backColor; } set { backColor = value; OnChanged(); } }
        public Color BackColor2 { get; set; }
        public Color ForeColor { get { return foreColor; } set { foreColor = value; OnChanged(); } }
        public Color BorderColor { get; set; }
        public Color BorderColor2 { get; set; }
        public GradientStyle BackGradientStyle { get; set; }
        public GradientAlignment BackGradientAlignment { get; set; }
        public short AlphaLevel { get; set; }
        public Alpha BackColorAlpha { get; set; }
        public Alpha BorderAlpha { get; set; }
        public Alpha ForegroundAlpha { get; set; }
        public Alpha ThemedElementAlpha { get; set; }
        public FontData FontData { get; private set; }
        public object Image { get { return image; } set { image = value; OnChanged(); } }
        public HAlign ImageHAlign { get; set; }
        public VAlign ImageVAlign { get; set; }
        public HAlign TextHAlign { get { return textHAlign; } set { textHAlign = value; OnChanged(); } }
        public VAlign TextVAlign { get { return textVAlign; } set { textVAlign = value; OnChanged(); } }
        public string TextHAlignAsString { get { return TextHAlign.ToString(); } set { TextHAlign = (HAlign)Enum.Parse(typeof(HAlign), value, true); } }
        public string TextVAlignAsString { get { return TextVAlign.ToString(); } set { TextVAlign = (VAlign)Enum.Parse(typeof(VAlign), value, true); } }
        public TextTrimming TextTrimming { get; set; }
        public Cursor Cursor { get; set; }

        public void ResetBackColor() { BackColor = Color.Empty; }
        public void ResetForeColor() { ForeColor = Color.Empty; }
        public void ResetFontData() { FontData.Reset(); }

        /// <summary>The image as a drawable image (an Image, or an Icon), else null.</summary>
        public Image GetImage()
        {
            if (image is Image img) return img;
            if (image is Icon ico) return ico.ToBitmap();
            return null;
        }

        public static ContentAlignment ToContentAlignment(HAlign h, VAlign v, ContentAlignment fallback)
        {
            if (h == HAlign.Default && v == VAlign.Default) return fallback;
            int col = h == HAlign.Left ? 0 : h == HAlign.Right ? 2 : h == HAlign.Center ? 1 : ((int)Math.Log((int)fallback, 2) % 4);
            int row = v == VAlign.Top ? 0 : v == VAlign.Bottom ? 2 : 1;
            return (ContentAlignment)(1 << (row * 4 + col));
        }

        /// <summary>Applies the colours and font to a standard control.</summary>
        public void ApplyTo(Control c)
        {
            if (c == null) return;
            if (!backColor.IsEmpty) c.BackColor = backColor;
            if (!foreColor.IsEmpty) c.ForeColor = foreColor;
            Font f = FontData.ToFont(c.Font);
            if (f != null) c.Font = f;
            if (Cursor != null) c.Cursor = Cursor;
        }

        /// <summary>Applies the colours, font and alignment to a grid cell style.</summary>
        public void ApplyTo(DataGridViewCellStyle s, Font baseFont)
        {
            if (s == null) return;
            if (!backColor.IsEmpty) s.BackColor = backColor;
            if (!foreColor.IsEmpty) s.ForeColor = foreColor;
            Font f = FontData.ToFont(s.Font ?? baseFont);
            if (f != null) s.Font = f;
            if (textHAlign != HAlign.Default || textVAlign != VAlign.Default)
            {
                var h = textHAlign == HAlign.Left ? 0 : textHAlign == HAlign.Right ? 2 : textHAlign == HAlign.Center ? 1 : 0;
                var v = textVAlign == VAlign.Top ? 0 : textVAlign == VAlign.Bottom ? 2 : 1;
                s.Alignment = (DataGridViewContentAlignment)(1 << (v * 4 + h));
            }
        }
    }

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class FontData
    {
        private readonly Appearance owner;
        private DefaultableBoolean bold, italic, underline, strikeout;
        private string name;
        private float sizeInPoints;

        internal FontData(Appearance owner) { this.owner = owner; }

        internal void CopyFrom(FontData other) { bold = other.bold; italic = other.italic; underline = other.underline; strikeout = other.strikeout; name = other.name; sizeInPoints = other.sizeInPoints; }

        public DefaultableBoolean Bold { get { return bold; } set { bold = value; Changed(); } }
        public DefaultableBoolean Italic { get { return italic; } set { italic = value; Changed(); } }
        public DefaultableBoolean Underline { get { return underline; } set { underline = value; Changed(); } }
        public string Name { get { return name; } set { name = value; Changed(); } }
        public float SizeInPoints { get { return sizeInPoints; } set { sizeInPoints = value; Changed(); } }
        public string BoldAsString { get { return Bold.ToString(); } set { Bold = ParseBool(value); } }
        public string UnderlineAsString { get { return Underline.ToString(); } set { Underline = ParseBool(value); } }

        public void Reset() { bold = italic = underline = strikeout = DefaultableBoolean.Default; name = null; sizeInPoints = 0; Changed(); }

        private void Changed() { cachedFont = null; owner?.OnChanged(); }

        private static DefaultableBoolean ParseBool(string s)
        {
            return (DefaultableBoolean)Enum.Parse(typeof(DefaultableBoolean), s, true);
        }

        private Font cachedBase, cachedFont;

        /// <summary>A font from the base font with these settings, or null when nothing is set.</summary>
        public Font ToFont(Font baseFont)
        {
            if (bold == 0 && italic == 0 && underline == 0 && strikeout == 0 && string.IsNullOrEmpty(name) && sizeInPoints <= 0) return null;
            baseFont = baseFont ?? Control.DefaultFont;
            if (cachedFont != null && ReferenceEquals(cachedBase, baseFont)) return cachedFont;
            cachedBase = baseFont;
            return cachedFont = MakeFont(baseFont);
        }

        private Font MakeFont(Font baseFont)
        {
            FontStyle st = baseFont.Style;
            st = Set(st, FontStyle.Bold, bold);
            st = Set(st, FontStyle.Italic, italic);
            st = Set(st, FontStyle.Underline, underline);
            st = Set(st, FontStyle.Strikeout, strikeout);
            return new Font(string.IsNullOrEmpty(name) ? baseFont.FontFamily.Name : name, sizeInPoints > 0 ? sizeInPoints : baseFont.SizeInPoints, st, GraphicsUnit.Point);
        }

        private static FontStyle Set(FontStyle st, FontStyle flag, DefaultableBoolean v)
        {
            if (v == DefaultableBoolean.True) return st | flag;
            if (v == DefaultableBoolean.False) return st & ~flag;
            return st;
        }
    }

    /// <summary>A number that may be left at its default.</summary>
    public struct DefaultableInteger
    {
        public DefaultableInteger(int value) { Value = value; IsDefault = false; }
        public int Value { get; }
        public bool IsDefault { get; }
        public static implicit operator int(DefaultableInteger value) { return value.Value; }
    }
}

namespace Infragistics.Win
{
    /// <summary>Holds an owner's appearance and applies it whenever it is replaced or changed.</summary>
    public sealed class AppearanceSlot
    {
        private Appearance value;
        private readonly Action apply;
        private readonly EventHandler handler;

        public AppearanceSlot(Action apply)
        {
            this.apply = apply;
            handler = (s, e) => apply();
            value = new Appearance();
            value.Changed += handler;
        }

        public Appearance Value
        {
            get { return value; }
            set
            {
                this.value.Changed -= handler;
                this.value = value ?? new Appearance();
                this.value.Changed += handler;
                apply();
            }
        }
    }
}
