// Compile-only stand-in for the outside rich-text document assembly (Infragistics.Documents.RichText:
// RichTextDocument, HighlightColor) as far as the WPF editor and 005's XAML and code-behind use it. The
// document's load and save members belong to the rich-text document's working stand-in.
namespace Infragistics.Documents.RichText
{
    public class RichTextDocument
    {
    }

    public enum HighlightColor
    {
        None, BlackBackground, BlueBackground, CyanBackground, GreenBackground, MagentaBackground, RedBackground,
        YellowBackground, WhiteBackground, DarkBlueBackground, DarkYellowBackground, GrayBackground_50, GrayBackground_25
    }
}
