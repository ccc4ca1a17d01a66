/*
 * Converts stored color data into workbook colors and writes a workbook color out as an XML color
 * element. WriteColorElement sets only one of the automatic, rgb or theme values, in a fixed order
 * of priority. If none of those is set, it falls back to the color resolved against the
 * worksheet's workbook. It then ends the element itself.
 */
using System.Windows.Media;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;
using System.Text;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    internal static class ColorInfoExtensions
    {
        #region PUBLIC


        public static WorkbookColorInfo ToWorkbookColorInfo(this ColorInfo instance, ConditionalFormatInfo cfi)
        {
            return instance.ResolveColorInfo(cfi.LoadManager);
        }

        public static void WriteColorElement(
            this WorkbookColorInfo colorInfo, XmlPartManagerBase partManager, XmlWriteManager writer, Worksheet ws, string elementName)
        {
            if (colorInfo == null) return;
            bool? automatic = null;
            ST_UnsignedIntHex? rgb = null;
            uint? theme = null;
            // A missing tint is written as 0.0, so the tint value is never null when the element
            // is written.
            double tint = colorInfo.Tint.HasValue ? colorInfo.Tint.Value : 0.0;
            // Automatic wins over an explicit color, and an explicit color wins over a theme
            // color.
            if (colorInfo.IsAutomatic)
                automatic = true;
            else if (colorInfo.Color.HasValue)
                rgb = ST_UnsignedIntHex.Parse(RGBToHexString(colorInfo.Color.Value));
            else if (colorInfo.ThemeColorType.HasValue)
                theme = (uint)colorInfo.ThemeColorType.Value;
            else
                rgb = ST_UnsignedIntHex.Parse(RGBToHexString(colorInfo.GetResolvedColor(ws.Workbook))); //fallback
            SpreadsheetMLMain.WriteCT_ColorElement(partManager, elementName, automatic, null, rgb, theme, tint);
            writer.WriteEndElement(); // end color element            
        }

        #endregion PUBLIC

        #region PRIVATE

        private static string RGBToHexString(Color color)
        {
            return RGBToHexString(color.A, color.R, color.G, color.B);
        }

        /// <summary>
        /// Each byte becomes two uppercase hex digits in alpha, red, green, blue order, so 255, 0,
        /// 128, 16 gives "FF008010".
        /// </summary>
        private static string RGBToHexString(byte a, byte r, byte g, byte b)
        {
            StringBuilder sb = new StringBuilder();
            sb.Append(a.ToString("X2"));
            sb.Append(r.ToString("X2"));
            sb.Append(g.ToString("X2"));
            sb.Append(b.ToString("X2"));
            return sb.ToString();
        }

        #endregion PRIVATE
    }
}
