using System;
using Infragistics.Reveal.Documents.OfficeOpenXml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using ColorInfo = Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    /// <summary>
    /// Holds a pattern fill: the optional pattern type and the foreground and background colors,
    /// which are set from child elements.
    /// </summary>
    internal class CT_PatternFill : ISupportSetProperty
    {
        #region Public Properties
        #region Child attributes

        /// <summary>
        /// The fg color.
        /// </summary>
        public ColorInfo FgColor { get; set; }

        /// <summary>
        /// The bg color.
        /// </summary>
        public ColorInfo BgColor { get; set; }

        #endregion Child attributes

        /// <summary>
        /// The pattern type.
        /// </summary>
        public ST_PatternType? PatternType { get; set; }

        #endregion Public Properties
        #region Constructor

        /// <summary>
        /// Constructor.
        /// </summary>
        public CT_PatternFill()
        {
        }

        #endregion Constructor
        #region Internal Methods
        #region Read

        /// <summary>
        /// The read.
        /// </summary>
        /// <param name="partManager">
        /// The part manager.
        /// </param>
        /// <param name="patternType">
        /// The pattern type.
        /// </param>
        internal static void Read(XmlPartManagerBase partManager, out ST_PatternType? patternType)
        {
            // Null means the patternType attribute was absent, which is different from a parsed
            // default.
            patternType = null;

            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var name = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (name)
                {
                    case Constants.ATTR_PATTERN_TYPE:
                        // Text that is not a known pattern name becomes the enum's default value,
                        // not null.
                        patternType = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PatternType>(attr.Value, default(ST_PatternType));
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
        /// Name of the element.
        /// </param>
        /// <param name="patternType">
        /// The pattern type.
        /// </param>
        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_PatternType? patternType = default(ST_PatternType?))
        {
            // Only the start tag and the attribute are written. The caller writes the color
            // children and closes the element.
            partManager.XmlWriteManager.WriteStartElement(elementName);

            string attrValue = null;
            string attrName = null;

            if (patternType != null)
            {
                attrName = Constants.ATTR_PATTERN_TYPE;
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(patternType.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }

        #endregion Write
        #endregion Internal Methods
        #region ISupportSetProperty

        /// <summary>
        /// The set property.
        /// </summary>
        /// <param name="propId">
        /// The prop id.
        /// </param>
        /// <param name="value">
        /// The value to set.
        /// </param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.BgColor:
                    // A value of the wrong type is stored as null, which clears any earlier color.
                    this.BgColor = value as ColorInfo;
                    break;
                case ElementPropertyIds.FgColor:
                    this.FgColor = value as ColorInfo;
                    break;
            }
        }

        #endregion ISupportSetProperty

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
