/*
 * Models a DrawingML gradient fill. It holds a stop list, an optional tile rectangle, a flip mode,
 * a rotate-with-shape flag, and a lazily created shade group with a linear or path shade. Read and
 * Write handle only the flip and rotWithShape attributes, and SetProperty fills in the children.
 * Save writes the whole element. It opens the element through Write, emits gsLst with each stop,
 * then lin and path from the shade group, then tileRect, and closes the element last. This child
 * order follows the DrawingML schema sequence for gradFill, so it must be kept.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Common.XML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX.DML;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_GradientFillProperties : ISupportSetProperty, ISaveToXLSX
{
        private List<CT_GradientStop> gsLstField;
        private CT_RelativeRect tileRectField;
        private ST_TileFlipMode? flipField;
        private bool? rotWithShapeField;
        /// <summary>
        /// Created by the Group getter on first access; Save reads Group, so saving always creates
        /// it.
        /// </summary>
        private EG_ShadeProperties _group;

        public CT_GradientFillProperties()
        {
        }

        public List<CT_GradientStop> GsLst
        {
            get { return this.gsLstField; }
            set { this.gsLstField = value; }
        }

        public CT_RelativeRect TileRect
        {
            get { return this.tileRectField; }
            set { this.tileRectField = value; }
        }

        public ST_TileFlipMode? Flip
        {
            get { return this.flipField; }
            set { this.flipField = value; }
        }

        public bool? RotWithShape
        {
            get { return this.rotWithShapeField; }
            set { this.rotWithShapeField = value; }
        }

        public EG_ShadeProperties Group
        {
            get
            {
                if (this._group == null)
                    this._group = new EG_ShadeProperties();

                return this._group;
            }
        }

        /// <summary>
        /// Reads only the two attributes; the stops, shade and tile rectangle are child elements
        /// that reach the object through SetProperty.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out ST_TileFlipMode? flip, out bool? rotWithShape)
        {
            flip = null;
            rotWithShape = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager))
                {
                    case "flip":
                        // default(ST_TileFlipMode) is passed as the default value to the enum
                        // parse.
                        flip = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TileFlipMode>(attribute.Value, default(ST_TileFlipMode));
                        break;
                    case "rotWithShape":
                        rotWithShape = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_TileFlipMode? flip = null, bool? rotWithShape = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");

            string value = null;
            string attributeName = null;

            // Each attribute is written only when set, flip before rotWithShape, so values that
            // were absent on read stay absent on save.
            if (flip.HasValue)
            {
                attributeName = "flip";
                value = NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TileFlipMode>(flip.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            if (rotWithShape.HasValue)
            {
                attributeName = "rotWithShape";
                value = ST_OnOff.ToString(rotWithShape.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }
        }

        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }

        /// <summary>
        /// Start elements go through partManager.XmlWriteManager inside the Write helpers, while
        /// end elements go through writer. The two must be the same writer, or the element nesting
        /// will not balance.
        /// </summary>
        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
        {
            Write(partManager, elementName, this.Flip, this.RotWithShape);

            // A null list writes no gsLst at all, while an empty list writes an empty gsLst
            // wrapper.
            List<CT_GradientStop> gradientStops = this.GsLst;
            if (gradientStops != null)
            {
                writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/gsLst", "a");

                foreach (CT_GradientStop gradientStop in gradientStops)
                    gradientStop.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gs");

                writer.WriteEndElement();
            }

            // CT_LinearShadeProperties.Write only opens lin, so the end element right after it
            // closes lin, which has no children.
            CT_LinearShadeProperties linear = this.Group.Lin;
            if (linear != null)
            {
                CT_LinearShadeProperties.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/main/lin", linear.Ang, linear.Scaled);
                writer.WriteEndElement();
            }

            // path may carry a fillToRect child, which has to be written after path is opened and
            // before its end element.
            CT_PathShadeProperties path = this.Group.Path;
            if (path != null)
            {
                CT_PathShadeProperties.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/main/path", path.Path);

                // The cast to object forces a reference null test, so no == operator on
                // CT_RelativeRect is involved.
                if ((object)path.FillToRect != null)
                    DMLUtils.Write_CT_RelativeRect(partManager, path.FillToRect, "http://purl.oclc.org/ooxml/drawingml/main/fillToRect");

                writer.WriteEndElement();
            }

            CT_RelativeRect tileRect = this.TileRect;
            if ((object)tileRect != null)
                DMLUtils.Write_CT_RelativeRect(partManager, tileRect, "http://purl.oclc.org/ooxml/drawingml/main/tileRect");

            // Closes the gradFill element opened by the first Write call, after every child has
            // been written.
            writer.WriteEndElement();
        }

        #region Explicit implementation of ISaveToXLSX
        /// <summary>
        /// Returns the element's name qualified by the DrawingML main namespace, the same form Save
        /// uses for its children.
        /// </summary>
        string ISaveToXLSX.ElementName
        {
            get
            {
    return "http://purl.oclc.org/ooxml/drawingml/main/gradFill";
}
}

        /// <summary>
        /// A saveManager of another type reaches Save as null, and Save passes that null on to each
        /// gradient stop.
        /// </summary>
        void ISaveToXLSX.Save(XmlPartManagerBase partManager, OfficeOpenXml.Core.XmlWriteManager writer, string elementName, object saveManager)
        {
            Save(partManager, saveManager as WorkbookSaveManagerExcel2007, writer, elementName);
        }
        #endregion Explicit implementation of ISaveToXLSX

        #region ISupportSetProperty implementation

        /// <summary>
        /// Sets the specified property and its value on the object.
        /// </summary>
        /// <param name="propId">The <see cref="ElementPropertyIds">property id</see> (i.e., tagged enumeration) to be set.</param>
        /// <param name="value">The value.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Unlike the sibling classes, every unmatched id goes to the shade group without a
            // HasProperty check, so the group decides how to treat ids it does not know.
            switch (propId)
            {
                case ElementPropertyIds.GsLst:
                    // The value is expected as a CT_GradientStopList and is converted to the
                    // List<CT_GradientStop> that the property holds.
                    this.GsLst = (List<CT_GradientStop>)(value as CT_GradientStopList);
                    break;
                case ElementPropertyIds.TileRect:
                    this.TileRect = value as CT_RelativeRect;
                    break;
                default:
                    this.Group.SetProperty(propId, value);
                    break;
            }
        }

        #endregion
    }
}
