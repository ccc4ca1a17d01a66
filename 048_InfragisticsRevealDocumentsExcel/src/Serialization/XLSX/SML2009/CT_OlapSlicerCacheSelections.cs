/*
 * Represents the collection of selections in an OLAP slicer cache: a list of selection entries
 * plus an optional count attribute. The static Read takes count from the current element, and
 * Write opens a named element and writes count only when it has a value. The count is kept apart
 * from the list, so code that builds selections has to set it itself if it should appear in the
 * output.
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
using System;
using System.Collections.Generic;
using System.Xml;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_OlapSlicerCacheSelections
    {
        /// <summary>
        /// Null until assigned.
        /// </summary>
        private List<CT_OlapSlicerCacheSelection> selectionField;

        /// <summary>
        /// Nullable; null means the count attribute was absent or should not be written.
        /// </summary>
        private System.Nullable<uint> countField;

        /// <remarks/>
        public CT_OlapSlicerCacheSelections()
        {
        }

        /// <summary>
        ///Gets or sets the Selection element value.
        ///</summary>
        public List<CT_OlapSlicerCacheSelection> Selection
        {
            get
            {
                return this.selectionField;
            }
            set
            {
                this.selectionField = value;
            }
        }


        /// <summary>
        ///Gets or sets the Count attribute value.
        ///</summary>
        public System.Nullable<uint> Count
        {
            get
            {
                return this.countField;
            }
            set
            {
                this.countField = value;
            }
        }
        /// <summary>
        /// count starts null; only an attribute whose strict qualified name is count changes it.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out System.Nullable<uint> count)
        {
            count = default(System.Nullable<uint>);

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                switch (attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "count":
                        // Invariant-culture parse; "2" gives 2, while "-2" throws
                        // OverflowException and "two" throws FormatException.
                        count = uint.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// With the default null count, only the start element is written.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, System.Nullable<uint> count = default)
        {
            string value = null;
            string attrName = null;

            partManager.XmlWriteManager.WriteStartElement(elementName);


            // A value of 0 still produces count="0".
            if (count.HasValue == true)
            {
                attrName = "count";
                value = System.Xml.XmlConvert.ToString(count.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
        }


    }
}
