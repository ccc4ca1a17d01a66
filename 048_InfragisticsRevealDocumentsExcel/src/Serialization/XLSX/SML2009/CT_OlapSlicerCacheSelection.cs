/*
 * Represents one selected member in an OLAP slicer cache, identified by the string attribute n and
 * optionally followed by parent references. The static Read copies n from the current element into
 * an out parameter, and Write opens an element with the given name and writes n only if it is not
 * null. The parent list uses the same element type as the parents of a cache item, but these
 * methods neither read nor write it.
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
using System.Collections.Generic;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_OlapSlicerCacheSelection
    {
        /// <summary>
        /// Null until assigned.
        /// </summary>
        private List<CT_OlapSlicerCacheItemParent> pField;

        private string nField;

        /// <remarks/>
        public CT_OlapSlicerCacheSelection()
        {
        }

        /// <summary>
        ///Gets or sets the P element value.
        ///</summary>
        public List<CT_OlapSlicerCacheItemParent> P
        {
            get
            {
                return this.pField;
            }
            set
            {
                this.pField = value;
            }
        }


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
        /// n starts null and stays null when the element lacks the attribute; attributes other than
        /// n are skipped.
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
        /// <summary>
        /// The start element is opened here and is not closed by this method.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, string n)
        {
            string value = null;
            string attrName = null;

            partManager.XmlWriteManager.WriteStartElement(elementName);



            // Leaving out a null n means Read returns null again when the output is read back.
            if (n != null)
            {
                attrName = "n";
                value = n;
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
        }


    }
}
