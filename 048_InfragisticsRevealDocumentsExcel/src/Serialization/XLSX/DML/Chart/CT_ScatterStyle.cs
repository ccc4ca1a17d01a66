/*
 * Holds the scatter style value and reads or writes it as a single "val" attribute. Read scans the
 * current element's attributes and parses "val" into ST_ScatterStyle, falling back to none when
 * the attribute is missing or cannot be parsed. Write starts the named element with the "c" prefix
 * and writes the style's attribute string as "val". CT_ScatterChart.GetChartType turns the stored
 * value into a starting chart type.
 */
using System.Xml.Schema;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.Excel.Charts;
using System.Diagnostics.CodeAnalysis;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_ScatterStyle
    {
        #region Private Members

        private ST_ScatterStyle valField;

        /// <summary>
        /// Constant default for the style value; the reading code below uses none as its fallback
        /// instead.
        /// </summary>
        internal const ST_ScatterStyle DefaultVal = ST_ScatterStyle.marker;
       
        #endregion Private Members

        [SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")]
        public CT_ScatterStyle()
        {
        }

        public ST_ScatterStyle Val
        {
            get
            {
                return this.valField;
            }
            set
            {
                this.valField = value;
            }
        }

        #region Helper Methods

        /// <summary>
        /// Works on the element the read manager is positioned on and returns the value through
        /// out, not through an instance.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager
            , out ST_ScatterStyle val)
        {
            // Default initializers
            val = ST_ScatterStyle.none;
            

            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qni = attrVal.AttributeName;
                String qualifiedName = qni.GetStrictQualifiedName(((Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase)partManager).DocumentManager);

                // Attribute names are compared after resolving to their strict qualified form;
                // attributes other than "val" are ignored.
                switch (qualifiedName)
                {
                    case "val":
                        val = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ScatterStyle>(attrVal.Value, ST_ScatterStyle.none);
                        break;

                }
            }
        }

        /// <summary>
        /// Writes the element start and its one "val" attribute; the value's string comes from
        /// GetEnumAttributeString.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager
            , string elementName
            , ST_ScatterStyle val)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "c");
            {
                System.String value = null;
                System.String attrName = null;
                attrName = "val";
                value = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(val);
                partManager.XmlWriteManager.WriteAttribute(attrName, value);
            }
        }

        #endregion Helper Methods

        /// <summary>
        /// Returns the runtime type name.
        /// </summary>
        public override string ToString()
        {
            var t = this.GetType();
            if (t != null)
                return t.Name;
            return base.ToString();
        }
    }
}
