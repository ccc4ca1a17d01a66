using System;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    /// <summary>
    /// Holds a cell alignment. Every attribute is nullable so that an attribute absent on read is
    /// also left out on write.
    /// </summary>
    internal class CT_CellAlignment
    {
        #region Public Properties

        /// <summary>
        /// The horizontal.
        /// </summary>
        public ST_HorizontalAlignment? Horizontal { get; set; }

        /// <summary>
        /// The vertical.
        /// </summary>
        public ST_VerticalAlignment? Vertical { get; set; }

        /// <summary>
        /// The text rotation.
        /// </summary>
        public uint? TextRotation { get; set; }

        /// <summary>
        /// The wrap text.
        /// </summary>
        public bool? WrapText { get; set; }

        /// <summary>
        /// The indent.
        /// </summary>
        public uint? Indent { get; set; }

        /// <summary>
        /// The relative indent.
        /// </summary>
        public int? RelativeIndent { get; set; }

        /// <summary>
        /// The justify last line.
        /// </summary>
        public bool? JustifyLastLine { get; set; }

        /// <summary>
        /// The shrink to fit.
        /// </summary>
        public bool? ShrinkToFit { get; set; }

        /// <summary>
        /// The reading order.
        /// </summary>
        public uint? ReadingOrder { get; set; }

        #endregion Public Properties
        #region Internal Methods
        #region Read

        /// <summary>
        /// The read.
        /// </summary>
        /// <param name="partManager">
        /// Part manager
        /// </param> 
        /// <param name="horizontal">
        /// The horizontal.
        /// </param>
        /// <param name="vertical">
        /// The vertical.
        /// </param>
        /// <param name="textRotation">
        /// The text rotation.
        /// </param>
        /// <param name="wrapText">
        /// The wrap text.
        /// </param>
        /// <param name="indent">
        /// The indent.
        /// </param>
        /// <param name="relativeIndent">
        /// The relative indent.
        /// </param>
        /// <param name="justifyLastLine">
        /// The justify last line.
        /// </param>
        /// <param name="shrinkToFit">
        /// The shrink to fit.
        /// </param>
        /// <param name="readingOrder">
        /// The reading order.
        /// </param>
        internal static void Read(XmlPartManagerBase partManager, out ST_HorizontalAlignment? horizontal, out ST_VerticalAlignment? vertical, out uint? textRotation, out bool? wrapText, out uint? indent, out int? relativeIndent, out bool? justifyLastLine, out bool? shrinkToFit, out uint? readingOrder)
        {
            // Each out value starts as null, so a missing attribute stays null rather than
            // becoming zero or false.
            horizontal = default(ST_HorizontalAlignment?);
            vertical = default(ST_VerticalAlignment?);
            textRotation = default(uint?);
            wrapText = default(bool?);
            indent = default(uint?);
            relativeIndent = default(int?);
            justifyLastLine = default(bool?);
            shrinkToFit = default(bool?);
            readingOrder = default(uint?);

            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var strictQualifiedName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (strictQualifiedName)
                {
                    case Constants.ATTR_HORIZONTAL:
	                    horizontal = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_HorizontalAlignment>(attr.Value, default(ST_HorizontalAlignment));
	                    break;
                    case Constants.ATTR_VERTICAL:
	                    vertical = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_VerticalAlignment>(attr.Value, default(ST_VerticalAlignment));
	                    break;
                    case Constants.ATTR_TEXT_ROTATION:
	                    // UInt32.Parse throws on a negative or non-numeric value. No range check
	                    // is made, so any unsigned value passes through.
	                    textRotation = UInt32.Parse(attr.Value, CultureInfo.InvariantCulture);
	                    break;
                    case Constants.ATTR_WRAP_TEXT:
	                    // ST_OnOff decides which on and off spellings are accepted.
	                    wrapText = ST_OnOff.ParseBool(attr.Value);
	                    break;
                    case Constants.ATTR_INDENT:
	                    indent = UInt32.Parse(attr.Value, CultureInfo.InvariantCulture);
	                    break;
                    case Constants.ATTR_RELATIVE_INDENT:
	                    // This is the only signed field, so a negative relative indent such as
	                    // "-1" parses.
	                    relativeIndent = Int32.Parse(attr.Value, CultureInfo.InvariantCulture);
	                    break;
                    case Constants.ATTR_JUSTIFY_LAST_LINE:
	                    justifyLastLine = ST_OnOff.ParseBool(attr.Value);
	                    break;
                    case Constants.ATTR_SHRINK_TO_FIT:
	                    shrinkToFit = ST_OnOff.ParseBool(attr.Value);
	                    break;
                    case Constants.ATTR_READING_ORDER:
	                    readingOrder = UInt32.Parse(attr.Value, CultureInfo.InvariantCulture);
	                    break;
                }
            }
        }

        #endregion Read
        #region Write

        /// <summary>
        /// The write.
        /// </summary>
        /// <param name="partManager">
        /// The part manager.
        /// </param>
        /// <param name="elementName">
        /// The element name.
        /// </param>
        /// <param name="horizontal">
        /// The horizontal.
        /// </param>
        /// <param name="indent">
        /// The indent.
        /// </param>
        /// <param name="justifyLastLine">
        /// The justify last line.
        /// </param>
        /// <param name="readingOrder">
        /// The reading order.
        /// </param>
        /// <param name="relativeIndent">
        /// The relative indent.
        /// </param>
        /// <param name="shrinkToFit">
        /// The shrink to fit.
        /// </param>
        /// <param name="textRotation">
        /// The text rotation.
        /// </param>
        /// <param name="vertical">
        /// The vertical.
        /// </param>
        /// <param name="wrapText">
        /// The wrap text.
        /// </param>
        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_HorizontalAlignment? horizontal = default(ST_HorizontalAlignment?), uint? indent = default(uint?), bool? justifyLastLine = default(bool?), uint? readingOrder = default(uint?), int? relativeIndent = default(int?), bool? shrinkToFit = default(bool?), uint? textRotation = default(uint?), ST_VerticalAlignment? vertical = default(ST_VerticalAlignment?), bool? wrapText = default(bool?))
        {
            // Only the start tag and the attributes are written. Closing the element is left to
            // the caller.
            partManager.XmlWriteManager.WriteStartElement(elementName);

            string attrValue = null;
            string attrName = null;

            // Attributes are written in the order of the parameter list, not the order in which
            // they were read.
            if (horizontal != null)
            {
                attrName = Constants.ATTR_HORIZONTAL;
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(horizontal.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (indent != null)
            {
                attrName = Constants.ATTR_INDENT;
                // Integers use invariant culture, so no group separators are written. For example,
                // 1000 is written as "1000".
                attrValue = indent.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (justifyLastLine != null)
            {
                attrName = Constants.ATTR_JUSTIFY_LAST_LINE;
                attrValue = ST_OnOff.ToString(justifyLastLine.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (readingOrder != null)
            {
                attrName = Constants.ATTR_READING_ORDER;
                attrValue = readingOrder.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (relativeIndent != null)
            {
                attrName = Constants.ATTR_RELATIVE_INDENT;
                attrValue = relativeIndent.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (shrinkToFit != null)
            {
                attrName = Constants.ATTR_SHRINK_TO_FIT;
                attrValue = ST_OnOff.ToString(shrinkToFit.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (textRotation != null)
            {
                attrName = Constants.ATTR_TEXT_ROTATION;
                attrValue = textRotation.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (vertical != null)
            {
                attrName = Constants.ATTR_VERTICAL;
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(vertical.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (wrapText != null)
            {
                attrName = Constants.ATTR_WRAP_TEXT;
                attrValue = ST_OnOff.ToString(wrapText.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }

        #endregion Write
        #endregion Internal Methods
        #region overrides
        /// <summary>
        /// Returns a <see cref="string"/> of generic type information for this object.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            Type elementType = this.GetType();
            return elementType != null ? elementType.Name : base.ToString();
        }
        #endregion
    }
}
