/*
 * Represents one level of OLAP slicer cache data: a list of ranges plus attributes for a unique
 * name, a source caption, a required item count, a sort order and a cross-filter mode. The static
 * Read collects these five attributes from the current element into out parameters, and Write
 * writes them onto a freshly opened element. Optional values are nullable or reference types and
 * are left out on write when null, while count is a plain uint that is always written. Read yields
 * uniqueName, sourceCaption, count, sortOrder, crossFilter, but Write expects crossFilter,
 * sortOrder, sourceCaption, count, uniqueName, so callers must map the arguments by name, not by
 * position.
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
    internal class CT_OlapSlicerCacheLevelData
    {


        ///<summary>
        ///Default value for CrossFilter.
        ///</summary>
        internal const ST_SlicerCacheCrossFilter DefaultCrossFilter = ST_SlicerCacheCrossFilter.showItemsWithDataAtTop;
        ///<summary>
        ///Default value for SortOrder.
        ///</summary>
        internal const ST_OlapSlicerCacheSortOrder DefaultSortOrder = ST_OlapSlicerCacheSortOrder.natural;
        /// <summary>
        /// Null until assigned; neither static method reads or writes these ranges.
        /// </summary>
        private List<CT_OlapSlicerCacheRange> rangesField;

        private string uniqueNameField;

        private string sourceCaptionField;

        /// <summary>
        /// Non-nullable, so it becomes 0 when the attribute is missing and Write always emits it.
        /// </summary>
        private uint countField;

        /// <summary>
        /// Nullable so that an absent attribute stays null instead of becoming natural; Read does
        /// not substitute DefaultSortOrder or DefaultCrossFilter, so callers that need the
        /// effective value must fall back to those constants themselves.
        /// </summary>
        private System.Nullable<ST_OlapSlicerCacheSortOrder> sortOrderField;

        private System.Nullable<ST_SlicerCacheCrossFilter> crossFilterField;

        /// <remarks/>
        public CT_OlapSlicerCacheLevelData()
        {
        }

        /// <summary>
        ///Gets or sets the Ranges element value.
        ///</summary>
        public List<CT_OlapSlicerCacheRange> Ranges
        {
            get
            {
                return this.rangesField;
            }
            set
            {
                this.rangesField = value;
            }
        }


        /// <summary>
        ///Gets or sets the UniqueName attribute value.
        ///</summary>
        public string UniqueName
        {
            get
            {
                return this.uniqueNameField;
            }
            set
            {
                this.uniqueNameField = value;
            }
        }

        /// <summary>
        ///Gets or sets the SourceCaption attribute value.
        ///</summary>
        public string SourceCaption
        {
            get
            {
                return this.sourceCaptionField;
            }
            set
            {
                this.sourceCaptionField = value;
            }
        }

        /// <summary>
        ///Gets or sets the Count attribute value.
        ///</summary>
        public uint Count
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
        ///Gets or sets the SortOrder attribute value.
        ///</summary>
        public System.Nullable<ST_OlapSlicerCacheSortOrder> SortOrder
        {
            get
            {
                return this.sortOrderField;
            }
            set
            {
                this.sortOrderField = value;
            }
        }

        /// <summary>
        ///Gets or sets the CrossFilter attribute value.
        ///</summary>
        public System.Nullable<ST_SlicerCacheCrossFilter> CrossFilter
        {
            get
            {
                return this.crossFilterField;
            }
            set
            {
                this.crossFilterField = value;
            }
        }
        /// <summary>
        /// Every out value starts at its default (null strings, a count of 0, null enums) and is
        /// overwritten only by a matching attribute; names are compared after
        /// GetStrictQualifiedName resolves them against the document manager.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out string uniqueName, out string sourceCaption, out uint count, out System.Nullable<ST_OlapSlicerCacheSortOrder> sortOrder, out System.Nullable<ST_SlicerCacheCrossFilter> crossFilter)
        {
            uniqueName = default(string);
            sourceCaption = default(string);
            count = default(uint);
            sortOrder = default(System.Nullable<ST_OlapSlicerCacheSortOrder>);
            crossFilter = default(System.Nullable<ST_SlicerCacheCrossFilter>);

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                switch (attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "uniqueName":
                        uniqueName = attribute.Value;
                        break;
                    case "sourceCaption":
                        sourceCaption = attribute.Value;
                        break;
                    case "count":
                        // Parsed with the invariant culture; "12" gives 12, while negative,
                        // out-of-range or non-numeric text throws and ends the read.
                        count = uint.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "sortOrder":
                        // The enum text is parsed by ParseAttributeEnumValue, with natural passed
                        // as its second argument.
                        sortOrder = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_OlapSlicerCacheSortOrder>(attribute.Value, ST_OlapSlicerCacheSortOrder.natural);
                        break;
                    case "crossFilter":
                        // The second argument here is none, not the DefaultCrossFilter constant.
                        crossFilter = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_SlicerCacheCrossFilter>(attribute.Value, ST_SlicerCacheCrossFilter.none);
                        break;
                }
            }
        }
        /// <summary>
        /// Attributes are written in parameter order: crossFilter, sortOrder, sourceCaption, count,
        /// uniqueName.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, System.Nullable<ST_SlicerCacheCrossFilter> crossFilter, System.Nullable<ST_OlapSlicerCacheSortOrder> sortOrder, string sourceCaption, uint count, string uniqueName)
        {
            string value = null;
            string attrName = null;

            partManager.XmlWriteManager.WriteStartElement(elementName);


            if (crossFilter.HasValue == true)
            {
                attrName = "crossFilter";
                // GetEnumAttributeString turns the enum member into its attribute text, the
                // reverse of the parse used in Read.
                value = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_SlicerCacheCrossFilter>(crossFilter.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
            if (sortOrder.HasValue == true)
            {
                attrName = "sortOrder";
                value = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_OlapSlicerCacheSortOrder>(sortOrder.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
            if (sourceCaption != null)
            {
                attrName = "sourceCaption";
                value = sourceCaption;
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
            // count is written even when it is 0, so the output always carries it; for example 0
            // becomes "0".
            attrName = "count";
            value = System.Xml.XmlConvert.ToString(count);
            partManager.XmlWriteManager.WriteAttribute(attrName, value);

            // A null uniqueName is left out.
            if (uniqueName != null)
            {
                attrName = "uniqueName";
                value = uniqueName;
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
        }


    }
}
