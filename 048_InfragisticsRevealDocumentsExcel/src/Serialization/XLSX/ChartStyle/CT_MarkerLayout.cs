/*
 * Carries a marker's optional symbol and size as nullable values, so a missing attribute can be
 * told apart from a set one. Read fills its out parameters from the attributes of the current XML
 * element, and Write emits a "cs" start element carrying only the attributes that have values. The
 * two methods take and return plain values rather than an instance of the class.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    internal class CT_MarkerLayout
    {
        private ST_MarkerStyle? symbolField;
        private byte? sizeField;

        public ST_MarkerStyle? Symbol
        {
            get
            {
                return this.symbolField;
            }
            set
            {
                this.symbolField = value;
            }
        }

        public byte? Size
        {
            get
            {
                return this.sizeField;
            }
            set
            {
                this.sizeField = value;
            }
        }
        
        /// <summary>
        /// Attributes whose strict qualified name is neither "symbol" nor "size" are skipped.
        /// </summary>
        internal static void Read(
          XmlPartManagerBase partManager,
          out ST_MarkerStyle? symbol,
          out byte? size)
        {
            // Both outputs are reset first, so an absent attribute yields null instead of an
            // unassigned value.
            symbol = new ST_MarkerStyle?();
            size = new byte?();
            foreach (AttributeValue currentElementAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = currentElementAttribute.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "symbol":
                        // ST_MarkerStyle.none is passed as the default value for parsing the
                        // symbol text.
                        symbol = new ST_MarkerStyle?(XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_MarkerStyle>(currentElementAttribute.Value, ST_MarkerStyle.none));
                        break;
                    case "size":
                        // Parsed with the invariant culture. "7" gives 7, while "300" overflows a
                        // byte and "7.5" is not an integer, so either one makes byte.Parse throw.
                        size = new byte?(byte.Parse(currentElementAttribute.Value, (IFormatProvider)CultureInfo.InvariantCulture));
                        break;
                }
            }
        }

        /// <summary>
        /// The defaults let a caller pass either attribute alone. With both left null, the element
        /// is written with no attributes.
        /// </summary>
        internal static void Write(
          XmlPartManagerBase partManager,
          string elementName,
          byte? size = null,
          ST_MarkerStyle? symbol = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "cs");
            string val = (string)null;
            string name = (string)null;
            if (size.HasValue)
            {
                name = "size";
                // Invariant formatting keeps the number free of culture-specific characters.
                val = size.Value.ToString((IFormatProvider)CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(name, val);
            }
            if (symbol.HasValue)
            {
                name = "symbol";
                val = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_MarkerStyle>(symbol.Value);
                partManager.XmlWriteManager.WriteAttribute(name, val);
            }
        }

        /// <summary>
        /// Returns the runtime type name, not the symbol or size.
        /// </summary>
        public override string ToString()
        {
            System.Type type = this.GetType();
            if (!(type != (System.Type)null))
                return base.ToString();
            return type.Name;
        }
    }
}
