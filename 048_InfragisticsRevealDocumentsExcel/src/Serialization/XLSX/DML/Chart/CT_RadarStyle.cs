/*
 * Holds the radar style value and reads or writes it as a single "val" attribute. Read scans the
 * current element's attributes and parses "val" into ST_RadarStyle, falling back to standard when
 * the attribute is missing or cannot be parsed. Write starts the named element with the "c" prefix
 * and writes the style's attribute string as "val".
 */
using System.Xml.Schema;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.Excel.Charts;
using System.Diagnostics.CodeAnalysis;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_RadarStyle
    {
        #region Private Members

        private ST_RadarStyle valField;

        /// <summary>
        /// Matches the fallback Read uses when no "val" attribute can be parsed.
        /// </summary>
        internal const ST_RadarStyle DefaultVal = ST_RadarStyle.standard;
       
        #endregion Private Members

        [SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")]
        public CT_RadarStyle()
        {
        }

        public ST_RadarStyle Val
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
            , out ST_RadarStyle val)
        {
            // Default initializers
            val = ST_RadarStyle.standard;
            

            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qni = attrVal.AttributeName;
                String qualifiedName = qni.GetStrictQualifiedName(((Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase)partManager).DocumentManager);

                // Attribute names are compared after resolving to their strict qualified form;
                // attributes other than "val" are ignored.
                switch (qualifiedName)
                {
                    case "val":
                        val = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_RadarStyle>(attrVal.Value, ST_RadarStyle.standard);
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
            , ST_RadarStyle val)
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
