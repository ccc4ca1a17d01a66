// Compile-only stand-in for the outside WPF rich-text editor (Infragistics.Controls.Editors.XamRichTextEditor):
// the members 001's and 005's UC_TextEditor XAML, code-behind and hosting forms set or call. WPF does not run
// under Mono.
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Documents.RichText;

namespace Infragistics.Controls.Editors
{
    public class XamRichTextEditor : Control
    {
        public RichTextDocument Document { get; set; }
        public bool IsReadOnly { get; set; }
        public RichTextDocumentView ActiveDocumentView { get; } = new RichTextDocumentView();
    }

    public class RichTextDocumentView
    {
        public RichTextSelection Selection { get; } = new RichTextSelection();
    }

    public class RichTextSelection
    {
        public void ApplyFont(string fontName) { }
        public void ApplyFontSize(double size) { }
        public void ApplyTextForecolor(Color color) { }
        public void ApplyTextHighlightColor(HighlightColor color) { }
        public void ToggleBoldFormatting() { }
        public void ToggleItalicFormatting() { }
        public void ToggleSingleUnderlineFormatting() { }
        public void GrowFont() { }
        public void ShrinkFont() { }
        public void DecreaseParagraphOrListIndent() { }
        public void IncreaseParagraphOrListIndent() { }
        public void SelectAll() { }
    }
}
