/*
 * Reads and writes a text language identifier, kept as a string in a val attribute. Read returns
 * the attribute text unchanged. Write starts the element and adds val only when a value is given.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_TextLanguageID
    {
        private string valField;
        public string Val {
            get { return this.valField; }
            set { this.valField = value; }
        }
        internal static void Read(XmlPartManagerBase partManager, out string val) {
            // Null when the element has no val attribute. If several attributes resolve to val,
            // the last one is used.
            val = null;
            foreach (Documents.OfficeOpenXml.Core.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes) {
                Documents.OfficeOpenXml.Core.QualifiedNameInfo qualifiedName = attr.AttributeName;
                string attributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeName) {
                    case "val":
                        val = attr.Value;
                        break;
                }
            }
        }
        internal static void Write(XmlPartManagerBase partManager, string elementName, string val) {
            string attributeName, value;
            // The element is opened but not closed here, so the caller must end it. A null val
            // gives an element with no attributes.
            partManager.XmlWriteManager.WriteStartElement(elementName, "c");
            value = null;
            attributeName = null;
            if (val != null) {
                attributeName = "val";
                value = val.ToString();
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }
        }
        public override string ToString() {
            Type baseType = this.GetType();
            if (baseType != null)
                return baseType.Name;
            return base.ToString();
        }
    }
}
