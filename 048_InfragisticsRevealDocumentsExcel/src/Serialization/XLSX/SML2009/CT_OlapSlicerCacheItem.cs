/*
 * Represents one item in an OLAP slicer cache range: an optional list of parent references plus
 * three optional attributes, with n and c kept as raw strings and nd as an on/off flag. The static
 * Read pulls those attributes off the current element into out parameters, and Write emits them on
 * a newly opened element, leaving out any that are null. Read returns the values in the order n,
 * c, nd, while Write takes them as c, nd, n, so positional arguments must be matched carefully
 * when passing values from one to the other. Neither static method reads or writes the P list.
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


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_OlapSlicerCacheItem
    {

        ///<summary>
        ///Default value for ND.
        ///</summary>
        internal const bool DefaultNd = false;
        /// <summary>
        /// Null until assigned; each entry is a parent reference.
        /// </summary>
        private List<CT_OlapSlicerCacheItemParent> pField;

        private string nField;

        private string cField;

        /// <summary>
        /// Nullable so that an absent nd attribute (null) can be told apart from an explicit false.
        /// </summary>
        private System.Nullable<bool> ndField;

        /// <remarks/>
        public CT_OlapSlicerCacheItem()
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
        ///Gets or sets the C attribute value.
        ///</summary>
        public string C
        {
            get
            {
                return this.cField;
            }
            set
            {
                this.cField = value;
            }
        }

        /// <summary>
        ///Gets or sets the ND attribute value.
        ///</summary>
        public System.Nullable<bool> Nd
        {
            get
            {
                return this.ndField;
            }
            set
            {
                this.ndField = value;
            }
        }
        /// <summary>
        /// Each out value starts as null and only a matching attribute overwrites it; unrecognised
        /// attributes are skipped.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out string n, out string c, out System.Nullable<bool> nd)
        {
            n = default(string);
            c = default(string);
            nd = default(System.Nullable<bool>);

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                switch (attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "n":
                        n = attribute.Value;
                        break;
                    case "c":
                        c = attribute.Value;
                        break;
                    case "nd":
                        // The on/off text is turned into a bool by ST_OnOff.ParseBool.
                        nd = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }
        /// <summary>
        /// Attributes are written in parameter order c, nd, n; null strings and a null nd are left
        /// out entirely instead of being written as empty values.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, string c, System.Nullable<bool> nd, string n)
        {
            string value = null;
            string attrName = null;

            partManager.XmlWriteManager.WriteStartElement(elementName);


            if (c != null)
            {
                attrName = "c";
                value = c;
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
            // Only a set value is written, so null survives a round trip as an absent attribute;
            // true or false is rendered by ST_OnOff.ToString.
            if (nd.HasValue == true)
            {
                attrName = "nd";
                value = ST_OnOff.ToString(nd.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
            if (n != null)
            {
                attrName = "n";
                value = n;
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
        }


    }
}
