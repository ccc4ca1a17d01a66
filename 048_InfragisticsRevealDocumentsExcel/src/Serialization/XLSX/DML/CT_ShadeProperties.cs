/*
 * Models the two DrawingML gradient shade kinds, linear and path, with static Read and Write
 * helpers that move their attributes between the current XML element and nullable values. Each
 * Write opens its element in the a prefix and leaves it open. The linear kind has no Save of its
 * own, so whoever calls its Write also closes lin. The path kind's Save opens path, writes an
 * optional fillToRect child and closes it. An attribute that is absent reads as null and is not
 * written back.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Common.XML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX.DML;
using System;
using System.Linq;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System.Globalization;

    /// <summary>
    /// Linear shade properties
    /// </summary>
    internal class CT_LinearShadeProperties
    {
        /// <summary>
        /// Holds the raw integer from the XML; DrawingML counts angles in 60000ths of a degree, so
        /// 5400000 means 90 degrees.
        /// </summary>
        private int? angField;
        private bool? scaledField;

        public CT_LinearShadeProperties()
        {
        }

        public int? Ang
        {
            get { return this.angField; }
            set { this.angField = value; }
        }

        public bool? Scaled
        {
            get { return this.scaledField; }
            set { this.scaledField = value; }
        }

        internal static void Read(XmlPartManagerBase partManager, out int? ang, out bool? scaled)
        {
            // Both start null, so a lin element with no attributes reads as two nulls.
            ang = null;
            scaled = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager))
                {
                    case "ang":
                        // Parsed with the invariant culture; text outside the int range, such as
                        // 3000000000, throws OverflowException rather than being clamped.
                        ang = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case "scaled":
                        scaled = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, int? ang = null, bool? scaled = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");

            string value = null;
            string attributeName = null;

            // ang is written before scaled, each only when it has a value.
            if (ang.HasValue)
            {
                attributeName = "ang";
                value = ang.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            if (scaled.HasValue)
            {
                attributeName = "scaled";
                value = ST_OnOff.ToString(scaled.Value);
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
    }

    /// <summary>
    /// Specifies the properties of a gradient fill that is to be 
    /// shaded from the shape outline path extending outward.
    /// </summary>
    internal class CT_PathShadeProperties : ISupportSetProperty
{
        private CT_RelativeRect fillToRectField;
        /// <summary>
        /// Nullable, so a missing path attribute is not added on save.
        /// </summary>
        private ST_PathShadeType? pathField;

        public CT_PathShadeProperties()
        {
        }

        public CT_RelativeRect FillToRect
        {
            get { return this.fillToRectField; }
            set { this.fillToRectField = value; }
        }

        public ST_PathShadeType? Path
        {
            get { return this.pathField; }
            set { this.pathField = value; }
        }

        internal static void Read(XmlPartManagerBase partManager, out ST_PathShadeType? path)
        {
            path = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attribute.AttributeName;
                string name = attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager);

                // shape is passed as the default value to the enum parse.
                if (name == "path")
                    path = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PathShadeType>(attribute.Value, ST_PathShadeType.shape);
            }
        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_PathShadeType? path = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");

            string value = null;
            string attributeName = null;

            if (path.HasValue)
            {
                attributeName = "path";
                value = NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_PathShadeType>(path.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }
        }

        #region ISupportSetProperty implementation

        /// <summary>
        /// Sets the specified property and its value on the object.
        /// </summary>
        /// <param name="propId">The <see cref="ElementPropertyIds">property id</see> (i.e., tagged enumeration) to be set.</param>
        /// <param name="value">The value.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
{
    // Only FillToRect is handled here and other ids are ignored; the path kind is not set through
    // this method.
    switch (propId)
    {
case ElementPropertyIds.FillToRect:
    this.FillToRect = value as CT_RelativeRect;
    break;
}
}

#endregion

        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }

        /// <summary>
        /// Writes the path start element with its attribute, then fillToRect if set, then closes
        /// path. Unlike the gradient fill's Save, this one writes fillToRect through
        /// DMLExtensions.Save rather than DMLUtils.Write_CT_RelativeRect.
        /// </summary>
        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
        {
            Write(partManager, elementName, this.Path);

            // The cast to object makes this a reference null test that uses no operator defined on
            // CT_RelativeRect.
            if ((object)this.FillToRect != null)
                DMLExtensions.Save(this.FillToRect, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fillToRect");

            writer.WriteEndElement();
        }
}
}
