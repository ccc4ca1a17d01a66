/*
 * Holds the data of an OLAP slicer cache element: its levels, its selections, an extension list
 * and a required pivot cache id. The instance properties are plain storage, while the static Read
 * and Write handle only the single pivotCacheId attribute, passing it through an out parameter and
 * an argument rather than through an instance. Read works on the element the read manager is
 * currently on. Write opens a new element and writes the attribute but does not close the element,
 * so child content such as levels and selections can still follow it.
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
using System.Xml;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_OlapSlicerCache
    {
        private CT_OlapSlicerCacheLevelsData levelsField;

        private CT_OlapSlicerCacheSelections selectionsField;

        private CT_ExtensionList extLstField;

        /// <summary>
        /// Non-nullable, so an element read without the attribute cannot be told apart from one
        /// whose id is 0.
        /// </summary>
        private uint pivotCacheIdField;

        /// <remarks/>
        public CT_OlapSlicerCache()
        {
        }

        /// <summary>
        ///Gets or sets the Levels element value.
        ///</summary>
        public CT_OlapSlicerCacheLevelsData Levels
        {
            get
            {
                return this.levelsField;
            }
            set
            {
                this.levelsField = value;
            }
        }

        /// <summary>
        ///Gets or sets the Selections element value.
        ///</summary>
        public CT_OlapSlicerCacheSelections Selections
        {
            get
            {
                return this.selectionsField;
            }
            set
            {
                this.selectionsField = value;
            }
        }

        /// <summary>
        ///Gets or sets the ExtLst element value.
        ///</summary>
        public CT_ExtensionList ExtLst
        {
            get
            {
                return this.extLstField;
            }
            set
            {
                this.extLstField = value;
            }
        }


        /// <summary>
        ///Gets or sets the PivotCacheId attribute value.
        ///</summary>
        public uint PivotCacheId
        {
            get
            {
                return this.pivotCacheIdField;
            }
            set
            {
                this.pivotCacheIdField = value;
            }
        }
        /// <summary>
        /// Scans the current element's attributes, matching each by its strict qualified name;
        /// attributes other than pivotCacheId are ignored, and if that one is absent the out value
        /// stays 0.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out uint pivotCacheId)
        {
            // An out parameter must be assigned before the method returns, and this also supplies
            // the value for a missing attribute.
            pivotCacheId = default(uint);

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                switch (attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "pivotCacheId":
                        // Parsed with the invariant culture, so "7" gives 7; "-1" or "4294967296"
                        // throw OverflowException and non-numeric text throws FormatException,
                        // which reaches the caller.
                        pivotCacheId = uint.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        internal static void Write(XmlPartManagerBase partManager, string elementName, uint pivotCacheId)
        {
            string value = null;
            string attrName = null;

            partManager.XmlWriteManager.WriteStartElement(elementName);


            // Written unconditionally, so an id of 0 is emitted as "0" rather than left out.
            attrName = "pivotCacheId";
            // XmlConvert.ToString formats the uint without regard to culture, for example 7
            // becomes "7", which the invariant parse in Read turns back into 7.
            value = System.Xml.XmlConvert.ToString(pivotCacheId);
            partManager.XmlWriteManager.WriteAttribute(attrName, value);
        }


    }
}
