/*
 * Represents the collection of levels in an OLAP slicer cache: a list of level entries plus an
 * optional count attribute. The static Read takes count from the current element. Write opens a
 * named element, writes count only when it has a value, and does not close the element, so the
 * level entries can be written after it. The count is stored apart from the list, and nothing here
 * keeps it equal to the list's length.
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
    internal class CT_OlapSlicerCacheLevelsData
    {
        /// <summary>
        /// Null until assigned.
        /// </summary>
        private List<CT_OlapSlicerCacheLevelData> levelField;

        /// <summary>
        /// Nullable, so an absent count attribute stays null instead of becoming 0.
        /// </summary>
        private System.Nullable<uint> countField;

        /// <remarks/>
        public CT_OlapSlicerCacheLevelsData()
        {
        }

        /// <summary>
        ///Gets or sets the Level element value.
        ///</summary>
        public List<CT_OlapSlicerCacheLevelData> Level
        {
            get
            {
                return this.levelField;
            }
            set
            {
                this.levelField = value;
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
        /// count starts null, and any attribute other than count is skipped.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out System.Nullable<uint> count)
        {
            count = default(System.Nullable<uint>);

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                switch (attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "count":
                        // Parsed with the invariant culture; "3" gives 3, and text that is
                        // negative or beyond the uint range throws.
                        count = uint.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// count defaults to null, so a call with only the manager and the element name writes no
        /// attribute.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, System.Nullable<uint> count = default)
        {
            string value = null;
            string attrName = null;

            partManager.XmlWriteManager.WriteStartElement(elementName);


            // A count of 0 is still written as "0"; only null suppresses the attribute.
            if (count.HasValue == true)
            {
                attrName = "count";
                value = System.Xml.XmlConvert.ToString(count.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
        }


    }
}
