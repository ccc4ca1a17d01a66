/*
 * Holds the cs prefix for chart-style elements and writes a style-color element with its val
 * attribute.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal static class ChartStyleUtils
    {
        public const string NamespacePrefix = "cs";

        /// <summary>
        /// Opens the element with the cs prefix and writes val from ToXLSX. The element stays open,
        /// so its end element must be written after this call returns.
        /// </summary>
        public static void Write_CT_StyleColor(XmlPartManagerBase partManager, string elementName, ST_StyleColorVal val)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);
            string attributeValue = null;
            string localName = null;
            localName = "val";
            attributeValue = val.ToXLSX();
            partManager.XmlWriteManager.WriteAttribute(localName, attributeValue);
        }
    }
}
