/*
 * Describes a 3D shape with two bevels, two colors and an extension list as children, plus four
 * optional attributes: z, extrusion height, contour width and preset material. The attribute
 * values flow through the out-parameter Read, which the parameterless Read wraps into a new
 * instance, and through Write, which emits only non-null values. The child objects take a separate
 * path: SetProperty stores each one by id, and neither Read nor Write touches them.
 */
using System;
using System.Xml.Serialization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_Shape3D : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        /// <summary>
        /// Read and Write leave a missing value null rather than filling in these constants.
        /// </summary>
        internal const Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_PresetMaterialType DefaultPrstMaterial = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_PresetMaterialType.warmMatte;
        internal const long DefaultContourW = 0L;
        internal const long DefaultExtrusionH = 0L;
        internal const long DefaultZ = 0L;

        /// <summary>
        /// The top and bottom bevels share the type CT_Bevel; only the id passed to SetProperty
        /// decides which field receives an object.
        /// </summary>
        private CT_Bevel bevelTField;
        private CT_Bevel bevelBField;
        /// <summary>
        /// The extrusion and contour colors likewise share CT_Color_DML and are told apart only by
        /// id.
        /// </summary>
        private CT_Color_DML extrusionClrField;
        private CT_Color_DML contourClrField;
        private CT_OfficeArtExtensionList extLstField;

        /// <summary>
        /// These are nullable so that an attribute missing on read stays missing on write, instead
        /// of turning into an explicit zero.
        /// </summary>
        private long? zField;
        private long? extrusionHField;
        private long? contourWField;
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_PresetMaterialType? prstMaterialField;

        public CT_Shape3D()
        {
        }
        public CT_Bevel BevelT
        {
            get { return this.bevelTField; }
            set { this.bevelTField = value; }
        }
        public CT_Bevel BevelB
        {
            get { return this.bevelBField; }
            set { this.bevelBField = value; }
        }
        public CT_Color_DML ExtrusionClr
        {
            get { return this.extrusionClrField; }
            set { this.extrusionClrField = value; }
        }
        public CT_Color_DML ContourClr
        {
            get { return this.contourClrField; }
            set { this.contourClrField = value; }
        }
        public CT_OfficeArtExtensionList ExtLst
        {
            get { return this.extLstField; }
            set { this.extLstField = value; }
        }
        public long? Z
        {
            get { return this.zField; }
            set { this.zField = value; }
        }
        public long? ExtrusionH
        {
            get { return this.extrusionHField; }
            set { this.extrusionHField = value; }
        }
        public long? ContourW
        {
            get { return this.contourWField; }
            set { this.contourWField = value; }
        }
        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_PresetMaterialType? PrstMaterial
        {
            get { return this.prstMaterialField; }
            set { this.prstMaterialField = value; }
        }

        /// <summary>
        /// ExtrusionH, ContourW, Z and PrstMaterial are copied onto the result.
        /// </summary>
        internal static Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Shape3D Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
        {
            // The locals are overwritten by the call below. The new instance's child fields stay
            // null until SetProperty fills them.
            long? z = null;
            long? extrusionH = null;
            long? contourW = null;
            Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_PresetMaterialType? prstMaterial = null;
            Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Shape3D ret = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Shape3D();
            Read(partManager, out z, out extrusionH, out contourW, out prstMaterial);
            ret.ExtrusionH = extrusionH;
            ret.ContourW = contourW;
            ret.Z = z;
            ret.PrstMaterial = prstMaterial;
            return ret;
        }
        /// <summary>
        /// Requires the read manager to be positioned on the shape element, because only
        /// CurrentElementAttributes is scanned. Each recognised name fills its out value; others
        /// are skipped, and a repeated one overwrites the earlier. The three lengths use long.Parse
        /// with the invariant culture, which throws on empty, fractional or out-of-range text.
        /// prstMaterial goes through ParseAttributeEnumValue with legacyMatte as the second
        /// argument. For example, z="12700" extrusionH="63500" gives z = 12700 and extrusionH =
        /// 63500, with contourW and prstMaterial null.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out long? z, out long? extrusionH, out long? contourW, out Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_PresetMaterialType? prstMaterial)
        {
            z = null;
            extrusionH = null;
            contourW = null;
            prstMaterial = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue currentAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo attributeName = currentAttribute.AttributeName;
                string attributeLocalName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeLocalName)
                {
                    case "z":
                        z = long.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "extrusionH":
                        extrusionH = long.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "contourW":
                        contourW = long.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "prstMaterial":
                        prstMaterial = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_PresetMaterialType>(currentAttribute.Value, Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_PresetMaterialType.legacyMatte);
                        break;
                }
            }
        }
        /// <summary>
        /// All values default to null and are written only when present, in the fixed order
        /// contourW, extrusionH, prstMaterial, z, whatever order the caller names them in. For
        /// example, Write(pm, name, z: 0) still writes z="0", because only null is skipped, not
        /// zero. The element is opened but not ended, so any child content and the close are left
        /// to the caller.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, long? contourW = null, long? extrusionH = null, Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_PresetMaterialType? prstMaterial = null, long? z = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string value = null;
            string attributeName = null;
            // contourW
            if (contourW.HasValue)
            {
                attributeName = "contourW";
                value = contourW.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            // extrusionH
            if (extrusionH.HasValue)
            {
                attributeName = "extrusionH";
                value = extrusionH.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            // prstMaterial
            if (prstMaterial.HasValue)
            {
                attributeName = "prstMaterial";
                // GetEnumAttributeString turns the material member into its attribute text.
                value = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_PresetMaterialType>(prstMaterial.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            // z
            if (z.HasValue)
            {
                attributeName = "z";
                value = z.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }
        }

        /// <summary>
        /// Handles the five child ids with as casts, so an object of the wrong type stores null and
        /// an unknown id is ignored. The attribute-backed properties cannot be set through this
        /// method. For example, a CT_Bevel passed with the BevelB id sets BevelB and leaves BevelT
        /// as it was.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.BevelT):
                    this.BevelT = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Bevel;
                    return;
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.BevelB):
                    this.BevelB = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Bevel;
                    return;
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtrusionClr):
                    this.ExtrusionClr = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML;
                    return;
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ContourClr):
                    this.ContourClr = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML;
                    return;
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtLst):
                    this.ExtLst = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_OfficeArtExtensionList;
                    return;
            }
        }
        /// <summary>
        /// Returns the type name, not the shape's values.
        /// </summary>
        public override string ToString()
        {
            System.Type type = this.GetType();
            if (type != null)
            {
                return type.Name;
            }
            return base.ToString();
        }
    }
}
