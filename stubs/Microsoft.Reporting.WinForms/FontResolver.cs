// Stand-in for the fonts that Microsoft.Reporting.WinForms takes from Windows: PDFsharp needs a
// font resolver off Windows; this one loads DejaVu Sans (Debian's fonts-dejavu-core) or Arial.
using System;
using System.IO;
using System.Linq;
using PdfSharp.Fonts;

namespace Microsoft.Reporting.WinForms
{
    internal class FontResolver : IFontResolver
    {
        public static void Install()
        {
            lock (typeof(FontResolver))
                if (GlobalFontSettings.FontResolver == null)
                    GlobalFontSettings.FontResolver = new FontResolver();
        }

        public FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic) =>
            new FontResolverInfo(isBold ? "Bold" : "Regular");

        public byte[] GetFont(string faceName)
        {
            bool bold = faceName == "Bold";
            var windows = Environment.GetFolderPath(Environment.SpecialFolder.Fonts);
            var candidates = new[]
            {
                "/usr/share/fonts/truetype/dejavu/" + (bold ? "DejaVuSans-Bold.ttf" : "DejaVuSans.ttf"),
                string.IsNullOrEmpty(windows) ? null : Path.Combine(windows, bold ? "arialbd.ttf" : "arial.ttf"),
            };
            var file = candidates.FirstOrDefault(f => f != null && File.Exists(f))
                ?? (Directory.Exists("/usr/share/fonts") ? Directory.EnumerateFiles("/usr/share/fonts", "*.ttf", SearchOption.AllDirectories).FirstOrDefault() : null);
            if (file == null) throw new FileNotFoundException("No TrueType font found for the PDF (install fonts-dejavu-core).");
            return File.ReadAllBytes(file);
        }
    }
}
