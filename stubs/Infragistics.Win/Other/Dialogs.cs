// Stands in for Infragistics.Win.UltraMessageBox.UltraMessageBoxManager, Infragistics.Win.Printing.UltraPrintPreviewDialog (on PrintPreviewDialog) and Infragistics.Win.FormattedLinkLabel (UltraFormattedLinkLabel on LinkLabel, UltraFormattedTextEditor on TextBox).
using System;
using System.ComponentModel;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Infragistics.Win.UltraMessageBox
{
    public class UltraMessageBoxManager : Component
    {
        public UltraMessageBoxManager() { }
        public UltraMessageBoxManager(IContainer container) { container?.Add(this); }
        public Control ContainingControl { get; set; }
    }
}

namespace Infragistics.Win.Printing
{
    public class UltraPrintPreviewDialog : PrintPreviewDialog
    {
        public bool ThumbnailAreaVisible { get; set; }
    }
}

namespace Infragistics.Win.FormattedLinkLabel
{
    public enum TreatValueAs { Auto, FormattedText, URL, Text }

    /// <summary>Formatted text (a small HTML subset) turned into plain text with its links.</summary>
    internal static class FormattedText
    {
        internal static string ToPlain(string value, System.Collections.Generic.List<LinkLabel.Link> links)
        {
            if (string.IsNullOrEmpty(value)) return "";
            string s = Regex.Replace(value, @"<br\s*/?>", "\n", RegexOptions.IgnoreCase);
            var plain = new System.Text.StringBuilder();
            int pos = 0;
            foreach (Match m in Regex.Matches(s, @"<a\s+[^>]*href\s*=\s*[""']([^""']*)[""'][^>]*>(.*?)</a>", RegexOptions.IgnoreCase | RegexOptions.Singleline))
            {
                plain.Append(Strip(s.Substring(pos, m.Index - pos)));
                string text = Strip(m.Groups[2].Value);
                links?.Add(new LinkLabel.Link(plain.Length, text.Length, m.Groups[1].Value));
                plain.Append(text);
                pos = m.Index + m.Length;
            }
            plain.Append(Strip(s.Substring(pos)));
            return plain.ToString();
        }

        private static string Strip(string s) { return System.Net.WebUtility.HtmlDecode(Regex.Replace(s, "<[^>]*>", "")); }
    }

    public class UltraFormattedLinkLabel : LinkLabel
    {
        private readonly AppearanceSlot appearance;
        private object value;
        public UltraFormattedLinkLabel() { appearance = new AppearanceSlot(() => Appearance.ApplyTo(this)); }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public Appearance LinkAppearance { get; set; } = new Appearance();
        public bool UseAppStyling { get; set; } = true;
        public bool WrapText { get; set; } = true;

        /// <summary>The formatted text; its links open when clicked.</summary>
        public object Value
        {
            get { return value; }
            set
            {
                this.value = value;
                var links = new System.Collections.Generic.List<Link>();
                Text = FormattedText.ToPlain(Convert.ToString(value), links);
                Links.Clear();
                foreach (Link l in links) Links.Add(l.Start, l.Length, l.LinkData);
                if (Links.Count == 0) LinkArea = new LinkArea(0, 0);
            }
        }

        protected override void OnLinkClicked(LinkLabelLinkClickedEventArgs e)
        {
            base.OnLinkClicked(e);
            var target = e.Link.LinkData as string;
            if (!string.IsNullOrEmpty(target)) System.Diagnostics.Process.Start(target);
        }
    }

    public class UltraFormattedTextEditor : TextBox, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private readonly AppearanceSlot appearance;
        public UltraFormattedTextEditor() { appearance = new AppearanceSlot(() => Appearance.ApplyTo(this)); Multiline = true; }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public bool UseAppStyling { get; set; } = true;
        public TreatValueAs TreatValueAs { get; set; }
        public EmbeddableElementDisplayStyle DisplayStyle { get; set; }
        public new UIElementBorderStyle BorderStyle { get; set; }

        /// <summary>The formatted text, shown as plain text; edited text comes back with line breaks as &lt;br/&gt;.</summary>
        public object Value
        {
            get { return Text.Replace("\r\n", "<br/>").Replace("\n", "<br/>"); }
            set { Text = FormattedText.ToPlain(Convert.ToString(value), null).Replace("\n", Environment.NewLine); }
        }
    }
}
