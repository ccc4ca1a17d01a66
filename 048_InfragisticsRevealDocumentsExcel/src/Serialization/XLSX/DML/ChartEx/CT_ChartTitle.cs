/*
 * Holds a chart title's position, alignment and overlay settings on top of the text, shape,
 * text-body and extension children kept by ChartExTitleBase. When reading, the static Read takes
 * the three attributes from the current XML element into a new instance, and SetProperty then
 * receives child elements one at a time and passes them to the base class. When writing, the
 * static Write opens the element and emits only the attributes that have values. Closing the
 * element is left to the caller. A null attribute property means the attribute was absent, so it
 * is not written back out.
 */
#region Using directives

using Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Defines the CT_ChartTitle element.
    /// </summary>
    internal class CT_ChartTitle : ChartExTitleBase, ISupportSetProperty
    {
        #region Member Variables

        /// <summary>
        /// Pos, Align and Overlay are nullable, so a property left null stays distinct from one
        /// explicitly set to the value these constants hold.
        /// </summary>
        internal const bool DefaultOverlay = false;
        internal const ST_PosAlign DefaultAlign = ST_PosAlign.ctr;
        internal const ST_SidePos DefaultPos = ST_SidePos.t;

        #endregion // Member Variables

        #region constructors

        /// <summary>
        /// Initializes the CT_ChartTitle class.
        /// </summary>
        public CT_ChartTitle()
        {
        }

        #endregion // constructors

        #region properties

        /// <summary>
        /// Gets or sets the pos attribute value.
        /// </summary>
        public ST_SidePos? Pos { get; set; }

        /// <summary>
        /// Gets or sets the align attribute value.
        /// </summary>
        public ST_PosAlign? Align { get; set; }

        /// <summary>
        /// Gets or sets the overlay attribute value.
        /// </summary>
        public bool? Overlay { get; set; }

        #endregion // properties

        #region Read

        /// <summary>
        /// Reads the current element's attributes.
        /// </summary>
        /// <param name="partManager"><see cref="XmlPartManagerBase"/> object.</param>
        internal static CT_ChartTitle Read(XmlPartManagerBase partManager)
        {
            ST_SidePos? pos = null;
            ST_PosAlign? align = null;
            bool? overlay = null;

            // Both Read overloads share one attribute loop. This one packs the out values into a
            // new object, so an element with no attributes yields a title whose three properties
            // are all null.
            Read(partManager, out pos, out align, out overlay);

            return new CT_ChartTitle { Align = align, Overlay = overlay, Pos = pos };
        }

        /// <summary>
        /// Reads pos, align and overlay from the reader's current element, so it must be called
        /// while the title element is current.
        /// </summary>
        internal static void Read(
            XmlPartManagerBase partManager,
            out ST_SidePos? pos,
            out ST_PosAlign? align,
            out bool? overlay)
        {
            // Out parameters must be assigned before return; null here is what the caller receives
            // for any attribute not present.
            pos = null;
            align = null;
            overlay = null;

            // Attributes are matched by their resolved qualified name. Names that match no case
            // fall through the switch with no effect, and if an attribute repeats, the later value
            // overwrites the earlier one.
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qName = attribute.AttributeName;

                switch (qName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case NamespaceDefinitionDML_ChartEx.Attributes.pos:
                        pos = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attribute.Value, ST_SidePos.l);
                        break;
                    case NamespaceDefinitionDML_ChartEx.Attributes.align:
                        align = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attribute.Value, ST_PosAlign.min);
                        break;
                    // The overlay text is parsed by the ST_OnOff helper rather than bool.Parse.
                    case NamespaceDefinitionDML_ChartEx.Attributes.overlay:
                        overlay = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }
        #endregion // Read

        #region Write

        /// <summary>
        /// Writes the current element's attributes.
        /// </summary>
        /// <param name="partManager"><see cref="XmlPartManagerBase"/> object.</param>
        internal static void Write(
            XmlPartManagerBase partManager,
            string elementName,
            ST_PosAlign? align = null,
            bool? overlay = null,
            ST_SidePos? pos = null)
        {
            // The start element is opened with the ChartEx namespace prefix and left open; the
            // caller must write any children and end it.
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitionDML_ChartEx.NamespacePrefix);

            string attributeValue = null;
            string attributeName = null;

            // Each attribute is written only when its argument has a value, always in the order
            // align, overlay, pos. For example, Write(pm, name, overlay: false) emits just the
            // overlay attribute, because align and pos default to null.
            if (align != null)
            {
                attributeName = NamespaceDefinitionDML_ChartEx.Attributes.align;
                attributeValue = NamespaceDefinitionDML_ChartEx.GetEnumAttributeString(align.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            if (overlay != null)
            {
                attributeName = NamespaceDefinitionDML_ChartEx.Attributes.overlay;
                attributeValue = ST_OnOff.ToString(overlay.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            if (pos != null)
            {
                attributeName = NamespaceDefinitionDML_ChartEx.Attributes.pos;
                attributeValue = NamespaceDefinitionDML_ChartEx.GetEnumAttributeString(pos.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
        }
        #endregion // Write

        #region SetProperty

        /// <summary>
        /// Used during serialization to set properties on this instance
        /// </summary>
        /// <param name="propId"><see cref="ElementPropertyIds"/> value identifying the property to be set.</param>
        /// <param name="value">New value of the property.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Text, shape properties, text body and extension children are all handled by the base
            // class. The flag it returns is not checked here, so an unknown id changes nothing.
            this.SetPropertyCore(propId, value);
        }
        #endregion // SetProperty

        #region ToString

        /// <summary>
        /// Gives the runtime type name, such as CT_ChartTitle, for display in debuggers and logs.
        /// </summary>
        public override string ToString()
        {
            var type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }

        #endregion // ToString
    }
}
