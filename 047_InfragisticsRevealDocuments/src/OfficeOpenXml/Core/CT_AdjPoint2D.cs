/*
 * Holds the x and y adjustable coordinates of a point and writes them out as one XML element
 * through the part manager's write manager. Save hands the instance to the static WriteAttributes,
 * which starts the element under the caller's name, writes the x attribute and then the y
 * attribute, and ends the element.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents the CT_AdjPoint2D element.
    /// </summary>
    internal class CT_AdjPoint2D
    {
        /// <summary>
        /// Gets or sets the X attribute value.
        /// </summary>
        public ST_AdjCoordinate X
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the Y attribute value.
        /// </summary>
        public ST_AdjCoordinate Y
        {
            get;
            set;
        }

        #region Public Methods

        public void Save( XmlPartManagerBase partManager, string elementName )
        {
            // The caller picks the element name, so one class serves every element of this type
            // whatever its tag.
            WriteAttributes( partManager, elementName, this );
        }

        #region Helper Methods


		private static void WriteAttributes( XmlPartManagerBase partManager, string elementName, CT_AdjPoint2D instance )
        {
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;

            xmlWriteManager.WriteStartElement( elementName, null );

            String attrValueText = null;

            String attributeName = null;

            {
                // Both attributes are written whatever X and Y hold, with x always before y.
                attributeName = "x";
                attrValueText = ST_AdjCoordinate.ToString( instance.X );
                partManager.XmlWriteManager.WriteAttribute( attributeName, attrValueText );
            }

            {
                attributeName = "y";
                attrValueText = ST_AdjCoordinate.ToString( instance.Y );
                partManager.XmlWriteManager.WriteAttribute( attributeName, attrValueText );
            }

            // Ends the element started above, so the write manager is back at the parent's level
            // when Save returns.
            xmlWriteManager.WriteEndElement();
        }


        #endregion
        #endregion
    }
}
