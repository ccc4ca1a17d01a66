// Stand-in for Infragistics.Documents.RichText.RichTextDocument and HighlightColor: a document kept as HTML, loaded from HTML or plain text and saved as HTML.
using System.IO;
using System.Linq;
using System.Net;
using System.Text;

namespace Infragistics.Documents.RichText
{
    public enum HighlightColor
    {
        None,
        BlackBackground,
        BlueBackground,
        CyanBackground,
        GreenBackground,
        MagentaBackground,
        RedBackground,
        YellowBackground,
        WhiteBackground,
        DarkBlueBackground,
        DarkYellowBackground,
        GrayBackground_50,
        GrayBackground_25,
        // Names the callers' XAML gives.
        Yellow = YellowBackground,
        Green = GreenBackground,
        Cyan = CyanBackground
    }

    public class RichTextDocument
    {
        private string _html = "<html><body></body></html>";

        public void LoadFromHtml(Stream stream, object options = null)
        {
            _html = Read(stream);
        }

        // Each line of the text becomes a paragraph.
        public void LoadFromPlainText(Stream stream, object options = null)
        {
            var lines = Read(stream).Replace("\r\n", "\n").Split('\n');
            _html = "<html><body>" + string.Concat(lines.Select(l => "<p>" + WebUtility.HtmlEncode(l) + "</p>")) + "</body></html>";
        }

        public void SaveToHtml(Stream stream, object options = null)
        {
            using (var writer = new StreamWriter(stream, new UTF8Encoding(false), 1024, true))
                writer.Write(_html);
        }

        private static string Read(Stream stream)
        {
            using (var reader = new StreamReader(stream, Encoding.UTF8, true, 1024, true))
                return reader.ReadToEnd();
        }
    }
}
