/*
 * Reads and writes a chart style number, held as a byte in a val attribute. Read scans the current
 * element's attributes. Write opens an element and adds the attribute, leaving the element open
 * for its caller.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Globalization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_Style
    {
        private byte valField;
        public byte Val {
            get { return this.valField; }
            set { this.valField = value; }
        }
        /// <summary>
        /// val starts at 0, so an element without a val attribute reads as 0. If several attributes
        /// resolve to val, the last one wins. Parsing is culture-invariant, and text that is not
        /// numeric or lies outside 0 to 255 makes byte.Parse throw.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out byte val) {
            val = 0;
            foreach (Documents.OfficeOpenXml.Core.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes) {
                Documents.OfficeOpenXml.Core.QualifiedNameInfo qualifiedName = attr.AttributeName;
                string attributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeName) {
                    case "val":
                        val = byte.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        internal static void Write(XmlPartManagerBase partManager, string elementName, byte val) {
            string attributeName, value;
            // The element is started but not ended here, so whoever calls Write must close it.
            partManager.XmlWriteManager.WriteStartElement(elementName, "c");
            value = null;
            attributeName = null;
            attributeName = "val";
            value = val.ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(attributeName, value);
        }
        public override string ToString() {
            Type baseType = this.GetType();
            if (baseType != null)
                return baseType.Name;
            return base.ToString();
        }
    }
}
