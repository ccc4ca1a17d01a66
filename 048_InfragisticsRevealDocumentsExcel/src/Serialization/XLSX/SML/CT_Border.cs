using System;
using Infragistics.Reveal.Documents.OfficeOpenXml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    /// <summary>
    /// Holds a border: up to seven edge children and the diagonalUp, diagonalDown and outline
    /// flags.
    /// </summary>
    internal class CT_Border : ISupportSetProperty
    {
        #region Class Constants

        /// <summary>
        /// Read and Write never fall back to this value. An absent outline stays null.
        /// </summary>
        internal const bool DefaultOutline = true;

        #endregion Constants

        #region Public Properties
        #region Child attributes

        /// <summary>
        /// The left.
        /// </summary>
        public CT_BorderPr Left { get; set; }

        /// <summary>
        /// The right.
        /// </summary>
        public CT_BorderPr Right { get; set; }

        /// <summary>
        /// The top.
        /// </summary>
        public CT_BorderPr Top { get; set; }

        /// <summary>
        /// The bottom.
        /// </summary>
        public CT_BorderPr Bottom { get; set; }

        /// <summary>
        /// The diagonal.
        /// </summary>
        public CT_BorderPr Diagonal { get; set; }

        /// <summary>
        /// The vertical.
        /// </summary>
        public CT_BorderPr Vertical { get; set; }

        /// <summary>
        /// The horizontal.
        /// </summary>
        public CT_BorderPr Horizontal { get; set; }

        #endregion Child attributes

        /// <summary>
        /// The diagonal up.
        /// </summary>
        public bool? DiagonalUp { get; set; }

        /// <summary>
        /// The diagonal down.
        /// </summary>
        public bool? DiagonalDown { get; set; }

        /// <summary>
        /// The outline.
        /// </summary>
        public bool? Outline { get; set; }

        #endregion Public Properties
        #region Constructor

        /// <summary>
        /// Constructor.
        /// </summary>
        public CT_Border()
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
        /// <param name="diagonalUp">
        /// The diagonal up.
        /// </param>
        /// <param name="diagonalDown">
        /// The diagonal down.
        /// </param>
        /// <param name="outline">
        /// The outline.
        /// </param>
        internal static void Read(XmlPartManagerBase partManager, out bool? diagonalUp, out bool? diagonalDown, out bool? outline)
        {
            // Null marks an absent flag, so a missing attribute is not written back as false.
            diagonalUp = null;
            diagonalDown = null;
            outline = null;

            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var strictQualifiedName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (strictQualifiedName)
                {
                    case Constants.ATTR_DIAGONAL_UP:
                        diagonalUp = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case Constants.ATTR_DIAGONAL_DOWN:
                        diagonalDown = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case Constants.ATTR_OUTLINE:
                        outline = ST_OnOff.ParseBool(attr.Value);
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
        /// <param name="diagonalDown">
        /// The diagonal down.
        /// </param>
        /// <param name="diagonalUp">
        /// The diagonal up.
        /// </param>
        /// <param name="outline">
        /// The outline.
        /// </param>
        internal static void Write(XmlPartManagerBase partManager, string elementName, bool? diagonalDown = default(bool?), bool? diagonalUp = default(bool?), bool? outline = default(bool?))
        {
            // Only the start tag and the flags are written. The caller writes the edges and closes
            // the element.
            partManager.XmlWriteManager.WriteStartElement(elementName);

            string attrValue = null;
            string attrName = null;

            // Only non-null flags are written, so null round-trips as an absent attribute.
            if (diagonalDown != null)
            {
                attrName = Constants.ATTR_DIAGONAL_DOWN;
                attrValue = ST_OnOff.ToString(diagonalDown.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (diagonalUp != null)
            {
                attrName = Constants.ATTR_DIAGONAL_UP;
                attrValue = ST_OnOff.ToString(diagonalUp.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (outline != null)
            {
                attrName = Constants.ATTR_OUTLINE;
                attrValue = ST_OnOff.ToString(outline.Value);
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
                // Each edge id replaces that edge, so a repeated child element keeps only the last
                // one. A value that is not a CT_BorderPr sets the edge to null.
                case ElementPropertyIds.Left:
                    this.Left = value as CT_BorderPr;
                    break;
                case ElementPropertyIds.Right:
                    this.Right = value as CT_BorderPr;
                    break;
                case ElementPropertyIds.Top:
                    this.Top = value as CT_BorderPr;
                    break;
                case ElementPropertyIds.Bottom:
                    this.Bottom = value as CT_BorderPr;
                    break;
                case ElementPropertyIds.Diagonal:
                    this.Diagonal = value as CT_BorderPr;
                    break;
                case ElementPropertyIds.Vertical:
                    this.Vertical = value as CT_BorderPr;
                    break;
                case ElementPropertyIds.Horizontal:
                    this.Horizontal = value as CT_BorderPr;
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
