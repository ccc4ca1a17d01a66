/*
 * Represents a parent reference inside an OLAP slicer cache item or selection, carrying the single
 * optional string attribute n. The static Read copies that attribute from the current element into
 * an out parameter. Write opens a new element with the given name, writes n only when it is not
 * null, and does not close the element. The instance property is plain storage for the same value.
 */
using Infragistics.Reveal.Documents.Excel.Documents;
using Infragistics.Reveal.Documents.Excel.Serialization.ECMA;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Helpers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Namespaces;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.ConditionalFormatting;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.PivotTable;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.Workbook;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.Worksheet;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WML;
using Infragistics.Reveal.Documents.Excel.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_OlapSlicerCacheItemParent
    {

        private string nField;

        /// <summary>
        ///Gets or sets the N attribute value.
        ///</summary>
        public string N
        {
            get
            {
                return this.nField;
            }
            set
            {
                this.nField = value;
            }
        }
        /// <summary>
        /// n starts null, so an element without the attribute reads as null; all other attributes
        /// are ignored.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out string n)
        {
            n = default(string);

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                switch (attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "n":
                        n = attribute.Value;
                        break;
                }
            }
        }
        internal static void Write(XmlPartManagerBase partManager, string elementName, string n)
        {
            string value = null;
            string attrName = null;

            partManager.XmlWriteManager.WriteStartElement(elementName);



            // A null n is left out rather than written as an empty attribute, so reading the
            // output back yields null again.
            if (n != null)
            {
                attrName = "n";
                value = n;
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
        }


        /// <remarks/>
        public CT_OlapSlicerCacheItemParent()
        {
        }
    }
}
