using System;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.OfficeOpenXml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    /// <summary>
    /// Holds one border edge: an optional style attribute and a color child.
    /// </summary>
    internal class CT_BorderPr : ISupportSetProperty
    {
        #region Public Properties
        #region Child attributes

        /// <summary>
        /// The color.
        /// </summary>
        public ColorInfo Color { get; set; }

        #endregion Child attributes

        /// <summary>
        /// The style.
        /// </summary>
        public ST_BorderStyle? Style { get; set; }

        #endregion Public Properties
        #region Constructor

        /// <summary>
        /// Constructor.
        /// </summary>
        public CT_BorderPr()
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
        /// <param name="style">
        /// The style.
        /// </param>
        internal static void Read(XmlPartManagerBase partManager, out ST_BorderStyle? style)
        {
            // Null means no style attribute was present.
            style = null;

            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var name = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (name)
                {
                    case Constants.ATTR_STYLE:
                        // A style name that is not recognized becomes the enum's default value.
                        style = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_BorderStyle>(attr.Value, default(ST_BorderStyle));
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
        /// <param name="style">
        /// The style.
        /// </param>
        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_BorderStyle? style = default(ST_BorderStyle?))
        {
            // Only the start tag and the style are written. The caller writes the color child and
            // closes the element.
            partManager.XmlWriteManager.WriteStartElement(elementName);

            string attrValue = null;
            string attrName = null;

            if (style != null)
            {
                attrName = Constants.ATTR_STYLE;
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(style.Value);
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
            // Property ids other than Color are ignored.
            if (propId == ElementPropertyIds.Color)
                this.Color = value as ColorInfo;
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
