/*
 * Represents a range of items in an OLAP slicer cache level: a list of items plus a required
 * startItem index. The static Read copies startItem from the current element into an out
 * parameter. Write opens a named element, always writes startItem, and leaves the element open for
 * the item children. Neither static method touches the item list.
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
using System.Xml;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_OlapSlicerCacheRange
    {
        private List<CT_OlapSlicerCacheItem> iField;

        /// <summary>
        /// Non-nullable; a missing attribute reads as 0, and 0 is also written out explicitly.
        /// </summary>
        private uint startItemField;

        /// <remarks/>
        public CT_OlapSlicerCacheRange()
        {
        }

        /// <summary>
        ///Gets or sets the I element value.
        ///</summary>
        public List<CT_OlapSlicerCacheItem> I
        {
            get
            {
                return this.iField;
            }
            set
            {
                this.iField = value;
            }
        }


        /// <summary>
        ///Gets or sets the StartItem attribute value.
        ///</summary>
        public uint StartItem
        {
            get
            {
                return this.startItemField;
            }
            set
            {
                this.startItemField = value;
            }
        }
        /// <summary>
        /// startItem starts at 0 and is replaced only when the attribute is found; other attributes
        /// are ignored.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out uint startItem)
        {
            startItem = default(uint);

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                switch (attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "startItem":
                        // Invariant-culture parse, so "10" gives 10 whatever the thread culture
                        // is; malformed or out-of-range text throws.
                        startItem = uint.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        internal static void Write(XmlPartManagerBase partManager, string elementName, uint startItem)
        {
            string value = null;
            string attrName = null;

            partManager.XmlWriteManager.WriteStartElement(elementName);


            // Written unconditionally because a uint has no absent state; for example, startItem
            // 10 produces "10".
            attrName = "startItem";
            value = System.Xml.XmlConvert.ToString(startItem);
            partManager.XmlWriteManager.WriteAttribute(attrName, value);
        }


    }
}
