using System.Drawing;
using System.Windows.Media.Imaging;

namespace Infragistics
{
    /// <summary>
    /// A container of arguments determining the report layout.
    /// </summary>
    public class PDFReportInfo
    {
        /// <summary>
        /// False, the default, means portrait.
        /// </summary>
        public bool IsLandscape;
        public string CreatedBy;
        /// <summary>
        /// This holds preformatted text, so callers choose the date format.
        /// </summary>
        public string CreatedDate;
        public BitmapSource Logo;
        public string PoweredBy;
        /// <summary>
        /// This is System.Drawing.Color, not the WPF colour type, because only System.Drawing is
        /// imported.
        /// </summary>
        public Color Color;
        public string DataLanguage;
        public string UserLanguage;
    }
}
