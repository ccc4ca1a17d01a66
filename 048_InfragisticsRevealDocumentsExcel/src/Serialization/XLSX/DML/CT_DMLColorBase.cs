/*
 * Defines the DrawingML color elements (sRGB, scRGB, HSL, system, scheme and preset colors) on a
 * shared abstract base that owns a color-transform group created on first access. Each concrete
 * type has a static Read that builds an instance from the attributes of the reader's current
 * element, and an attribute writer. Its Save override opens the type's element with prefix "a",
 * writes the attributes, lets the transform group write its children and closes the element.
 * SetProperty forwards property ids and values to the transform group, so transforms are stored on
 * the group and not on the color. The scheme color also has a factory that presets luminance
 * modulation and offset.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    #region CT_DMLColorBase
    /// <summary>
    /// CT_DMLColorBase (ColorBase)
    /// </summary>
    internal abstract class CT_DMLColorBase
    {
        #region Instance fields
        /// <summary>
        /// Backing store for Group; it stays null until the getter first creates it.
        /// </summary>
        EG_ColorTransform _group;	
        #endregion //Instance fields

        #region Constructor
        protected CT_DMLColorBase() { }
        #endregion //Constructor

        #region Properties

        #region Group

        /// <summary>
        /// Every color type reaches its transforms through this property. Because the getter
        /// allocates on demand, reading it never returns null.
        /// </summary>
        public EG_ColorTransform Group
        {
            get
            {
                if (this._group == null)
                {
                    this._group = new EG_ColorTransform();
                }
                return this._group;
            }
        }

        #endregion //Group
        #endregion //Properties 

        #region ToString
		/// <summary>
		/// Returns the runtime type name, such as "CT_HslColor", which makes instances easy to tell
		/// apart when debugging.
		/// </summary>
		public override string ToString() 
		{ 
			return this.GetType() == null ? base.ToString() : this.GetType().Name; 
		}
        #endregion //ToString

        #region Save
        /// <summary>
        /// Called to save the element out to XLSX.
        /// </summary>
        /// <param name="partManager">The part manager to whom the element belongs.</param>
        /// <param name="saveManager">The <see cref="WorkbookSaveManagerExcel2007"/> performing the save operation.</param>
        /// <param name="writer">The XmlWriteManager to write to.</param>
        public abstract void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer);
        #endregion //Save
    }
    #endregion //CT_DMLColorBase
    #region CT_SRgbColor_DML
    /// <summary>
    /// CT_SRgbColor_DML
    /// </summary>
    internal class CT_SRgbColor_DML : CT_DMLColorBase, ISupportSetProperty
    {
        #region Constructor
        public CT_SRgbColor_DML()
		{
		}
        #endregion

		#region Properties

        #region Val

		/// <summary>
		/// The hex RGB value written as the required val attribute; Read leaves it as
		/// ST_HexColorRGB.Empty when val is missing.
		/// </summary>
		public ST_HexColorRGB Val { get; set; }

		#endregion //Val
		#endregion //Properties

        #region Read
        internal static CT_SRgbColor_DML Read(XmlPartManagerBase partManager)
        {
            // Stays Empty unless a val attribute is present.
            ST_HexColorRGB val = ST_HexColorRGB.Empty;

            foreach (var att in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = att.AttributeName;
                var name = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (name)
                {
                    case "val":
                        // The parse result goes straight into Val; how malformed text is handled
                        // depends on ST_HexColorRGB.Parse.
                        val = ST_HexColorRGB.Parse(att.Value);
                        break;
                    default:
                        //Unaccounted attribute encountered
                        System.Diagnostics.Debug.Assert(false, "Unaccounted attribute: " + name);
                        break;
                }
            }

            // Returns a new instance with an empty transform group; transforms are added
            // afterwards through SetProperty.
            return new CT_SRgbColor_DML() { Val = val };
        }
        #endregion //Read

        #region Write
        /// <summary>
        /// val is required, so it is written on every call, using the text that
        /// ST_HexColorRGB.ToString produces.
        /// </summary>
        private static void WriteAttributes(XmlPartManagerBase partManager, ST_HexColorRGB val)
        {
            //Required
            string val1 = val.ToString();
            //Write attributes
            partManager.XmlWriteManager.WriteAttribute("val", val1);
        }
        #endregion // Write

        #region Overrides

        #region Save
        /// <summary>
        /// Called to save the element out to XLSX.
        /// </summary>
        /// <param name="partManager">The part manager to whom the element belongs.</param>
        /// <param name="saveManager">The WorkbookSaveManagerExcel2007 performing the save operation.</param>
        /// <param name="writer">The XmlWriteManager to write to.</param>
        public override void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            //Write start tag
            writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/srgbClr", "a");
            // Attributes must be written right after the start tag and before any child element,
            // so WriteAttributes comes before the group is saved.
            WriteAttributes(partManager, Val);

            // Reading Group creates it if needed, so the transforms are saved (possibly none)
            // before the end tag closes srgbClr.
            if (this.Group != null)
            {
                this.Group.Save(partManager, saveManager, writer, null);
            }
            //Write an end tag
            writer.WriteEndElement();

        }
        #endregion //Save 

        #endregion //Overrides

        #region ISupportSetProperty Members

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Each property id and value goes to the transform group, which stores the transform
            // it describes.
            if (this.Group != null)
            {
                this.Group.SetProperty(propId, value);
            }
        }

        #endregion
    }
    #endregion // CT_SRgbColor_DML
    #region CT_ScRgbColor
    /// <summary>
    /// CT_ScRgbColor
    /// </summary>
    internal class CT_ScRgbColor : CT_DMLColorBase, ISupportSetProperty
    {
        #region Constructor
		public CT_ScRgbColor()
		{
		}
        #endregion

		#region Properties
        #region R
        /// <summary>
        /// Red component as read from the r attribute; the same integer is written back. G and B
        /// follow the same rule.
        /// </summary>
        public int R { get; set; }
        #endregion //R

        #region G

		public int G { get; set; }

		#endregion //G

        #region B

		public int B { get; set; }

		#endregion //B

		#endregion //Properties

        #region Read
        internal static CT_ScRgbColor Read(XmlPartManagerBase partManager)
        {
            // A component whose attribute is missing stays 0.
            int r = 0;
            int g = 0;
            int b = 0;

            foreach (var att in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = att.AttributeName;
                var name = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (name)
                {
                    case "r":
                        // Invariant-culture parse; text that is not an integer, or does not fit in
                        // an int, throws and ends the read.
                        r = int.Parse(att.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "g":
                        g = int.Parse(att.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "b":
                        b = int.Parse(att.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    default:
                        //Unaccounted attribute encountered
                        System.Diagnostics.Debug.Assert(false, "Unaccounted attribute: " + name);
                        break;
                }
            }

            // Returns the three components and an empty transform group.
            return new CT_ScRgbColor() { R = r, G = g, B = b };
        }
        #endregion //Read

        #region Write
        /// <summary>
        /// Writes r, g and b in that order; all three are written on every call, including zero
        /// values.
        /// </summary>
        private static void WriteAttributes(XmlPartManagerBase partManager, int  r, int g, int b)
        {
            //Required
            string value = null;

            //1. r
            value = System.Convert.ToString(r,System.Globalization.CultureInfo.CurrentCulture);
            partManager.XmlWriteManager.WriteAttribute("r", value);
            //2.g
            value = System.Convert.ToString(g, System.Globalization.CultureInfo.CurrentCulture);
            partManager.XmlWriteManager.WriteAttribute("g", value);
            //3. b
            value = System.Convert.ToString(b, System.Globalization.CultureInfo.CurrentCulture);
            partManager.XmlWriteManager.WriteAttribute("b", value);
        }
        #endregion // Write

        #region Overrides

        #region Save
        /// <summary>
        /// Called to save the element out to XLSX.
        /// </summary>
        /// <param name="partManager">The part manager to whom the element belongs.</param>
        /// <param name="saveManager">The WorkbookSaveManagerExcel2007 performing the save operation.</param>
        /// <param name="writer">The XmlWriteManager to write to.</param>
        public override void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            //Write start tag
            writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/scrgbClr", "a");
            // The components are passed in r, g, b order to match the WriteAttributes parameters.
            WriteAttributes(partManager, R,G,B);

            if (this.Group != null)
            {
                // The transform children follow the attributes, and the end tag comes after them.
                this.Group.Save(partManager, saveManager, writer, null);
            }
            //Write an end tag
            writer.WriteEndElement();

        }
        #endregion //Save 

        #endregion //Overrides

        #region ISupportSetProperty Members

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if (this.Group != null)
            {
                this.Group.SetProperty(propId, value);
            }
        }

        #endregion
    }
    #endregion // CT_ScRgbColor
    #region CT_HslColor
    /// <summary>
    /// CT_HslColor
    /// </summary>
    internal class CT_HslColor : CT_DMLColorBase, ISupportSetProperty
    {
        #region Constructor
        public CT_HslColor()
		{
		}
        #endregion

		#region Properties
        #region H
        /// <summary>
        /// Hue as read from the hue attribute. S and L hold sat and lum, kept as plain integers.
        /// </summary>
        public int H { get; set; }
        #endregion //H

        #region S

		public int S { get; set; }

		#endregion //S

        #region L

		public int L { get; set; }

		#endregion //L

		#endregion //Properties

        #region Read
        internal static CT_HslColor Read(XmlPartManagerBase partManager)
        {
            // A missing hue, lum or sat attribute leaves its component at 0.
            int hue = 0;
            int lum = 0;
            int sat = 0;


            foreach (var att in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = att.AttributeName;
                var name = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (name)
                {
                    case "hue":
                        // The attribute names map onto the properties: hue to H, sat to S, lum to
                        // L.
                        hue = int.Parse(att.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "sat":
                        sat = int.Parse(att.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "lum":
                        lum = int.Parse(att.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    default:
                        //Unaccounted attribute encountered
                        System.Diagnostics.Debug.Assert(false, "Unaccounted attribute: " + name);
                        break;
                }
            }

            // The properties are assigned by name, so the order in which hue, lum and sat were
            // declared above does not matter.
            return new CT_HslColor() { H = hue, S = sat, L = lum };
        }
        #endregion //Read

        #region Overrides

        #region Save
        /// <summary>
        /// Called to save the element out to XLSX.
        /// </summary>
        /// <param name="partManager">The part manager to whom the element belongs.</param>
        /// <param name="saveManager">The WorkbookSaveManagerExcel2007 performing the save operation.</param>
        /// <param name="writer">The XmlWriteManager to write to.</param>
        public override void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            //Write start tag
            writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/hslClr", "a");
            // H, S, L are passed in positional order to WriteAttributes, which writes hue, sat,
            // lum.
            WriteAttributes(partManager, H, S, L);

            if (this.Group != null)
            {
                this.Group.Save(partManager, saveManager, writer, null);
            }
            //Write an end tag
            writer.WriteEndElement();

        }
        #endregion //Save 

        #endregion //Overrides

        #region ISupportSetProperty Members

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Each property is handed to the transform group unchanged.
            if (this.Group != null)
            {
                this.Group.SetProperty(propId, value);
            }
        }

        #endregion

        #region Write
        /// <summary>
        /// Writes hue, sat, lum in that order; all three are always written, even when zero.
        /// </summary>
        private static void WriteAttributes(XmlPartManagerBase partManager, int hue, int sat, int lum)
        {
            //Required
            string value = null;

            //1. hue
            value = System.Convert.ToString(hue, System.Globalization.CultureInfo.CurrentCulture);
            partManager.XmlWriteManager.WriteAttribute("hue", value);
            //2.sat
            value = System.Convert.ToString(sat, System.Globalization.CultureInfo.CurrentCulture);
            partManager.XmlWriteManager.WriteAttribute("sat", value);
            //3. lum
            value = System.Convert.ToString(lum, System.Globalization.CultureInfo.CurrentCulture);
            partManager.XmlWriteManager.WriteAttribute("lum", value);
        }
        #endregion // Write
    }
    #endregion // CT_HslColor
    #region CT_SystemColor
    /// <summary>
    /// CT_SystemColor
    /// </summary>
    internal class CT_SystemColor : CT_DMLColorBase, ISupportSetProperty
    {
        #region Constructor
        public CT_SystemColor()
		{
		}
        #endregion

		#region Properties
        #region Val
        public ST_SystemColorVal Val { get; set; }
        #endregion //Val

        #region LastClr

		/// <summary>
		/// Nullable so an absent lastClr attribute can be told apart from a present one; null means
		/// no lastClr is written.
		/// </summary>
		public ST_HexColorRGB? LastClr { get; set; }

		#endregion //LastClr
		#endregion //Properties

        #region Read
        internal static CT_SystemColor Read(XmlPartManagerBase partManager)
        {
            // Remains the enum's zero value when val is missing.
            ST_SystemColorVal val = 0;
            ST_HexColorRGB? lastClr = null;

            foreach (var att in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = att.AttributeName;
                var name = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (name)
                {
                    case "val":
                        // A val that fails to parse also falls back to the enum's default value.
                        val = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_SystemColorVal>(att.Value, default(ST_SystemColorVal));
                        break;
                    case "lastClr":
                        // lastClr becomes non-null only when the attribute is present.
                        lastClr = ST_HexColorRGB.Parse(att.Value);
                        break;
                    default:
                        //Unaccounted attribute encountered
                        System.Diagnostics.Debug.Assert(false, "Unaccounted attribute: " + name);
                        break;
                }
            }

            // Returns val, the optional lastClr and an empty transform group.
            return new CT_SystemColor() { Val = val, LastClr = lastClr };
        }
        #endregion //Read

        #region Write
        private static void WriteAttributes(XmlPartManagerBase partManager, ST_SystemColorVal val, ST_HexColorRGB? lastClr)
        {
            //Required
            string value = null;

            //1. val
            value = val.ToString();
            partManager.XmlWriteManager.WriteAttribute("val", value);
            // val is always written, but lastClr only when it has a value.
            if (lastClr != null)
            {
                // lastClr is non-null here, so ToString gives the underlying hex color's text
                // rather than an empty string.
                value = lastClr.ToString();
                //2. lastClr
                partManager.XmlWriteManager.WriteAttribute("lastClr", value);
            }
        }
        #endregion // Write

        #region Overrides

        #region Save
        /// <summary>
        /// Called to save the element out to XLSX.
        /// </summary>
        /// <param name="partManager">The part manager to whom the element belongs.</param>
        /// <param name="saveManager">The WorkbookSaveManagerExcel2007 performing the save operation.</param>
        /// <param name="writer">The XmlWriteManager to write to.</param>
        public override void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            //Write start tag
            writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/sysClr", "a");
            // The system color and its optional last color are written before the transform
            // children.
            WriteAttributes(partManager, Val, LastClr);

            if (this.Group != null)
            {
                this.Group.Save(partManager, saveManager, writer, null);
            }
            //Write an end tag
            writer.WriteEndElement();

        }
        #endregion //Save 

        #endregion //Overrides

        #region ISupportSetProperty Members

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if (this.Group != null)
            {
                this.Group.SetProperty(propId, value);
            }
        }

        #endregion
    }
    #endregion // CT_SystemColor
    #region CT_SchemeColor
    /// <summary>
    /// CT_SchemeColor_DML
    /// </summary>
    internal class CT_SchemeColor_DML : CT_DMLColorBase, ISupportSetProperty
    {
        #region Constructor
		public CT_SchemeColor_DML()
		{
		}
        #endregion

		#region Properties
        #region Val
        /// <summary>
        /// The scheme color slot; when val is missing or cannot be parsed, Read leaves it at the
        /// enum default.
        /// </summary>
        public ST_SchemeColorVal Val { get; set; }
        #endregion //Val
		#endregion //Properties

        #region Read
        internal static CT_SchemeColor_DML Read(XmlPartManagerBase partManager)
        {
            // Starts at the enum's zero value, which is what Read returns when no usable val is
            // found.
            ST_SchemeColorVal val = 0;

            foreach (var att in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = att.AttributeName;
                var name = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (name)
                {
                    case "val":
                         // A value that fails to parse is replaced by the enum default rather than
                         // throwing.
                         val = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_SchemeColorVal>(att.Value, default(ST_SchemeColorVal));
                         break;
                    default:
                        //Unaccounted attribute encountered
                        System.Diagnostics.Debug.Assert(false, "Unaccounted attribute: " + name);
                        break;
                }
            }

            // Returns the slot with an empty transform group.
            return new CT_SchemeColor_DML() { Val = val };
        }
        #endregion //Read

        #region Write
        /// <summary>
        /// Writes val from the enum's ToString, so the attribute text is the enum member's name.
        /// </summary>
        public static void WriteAttributes(XmlPartManagerBase partManager, ST_SchemeColorVal val)
        {
            string value = null;
            value = val.ToString();
            partManager.XmlWriteManager.WriteAttribute("val", value);
        }
        #endregion // Write

        #region Overrides

        #region Save
        /// <summary>
        /// Called to save the element out to XLSX.
        /// </summary>
        /// <param name="partManager">The part manager to whom the element belongs.</param>
        /// <param name="saveManager">The WorkbookSaveManagerExcel2007 performing the save operation.</param>
        /// <param name="writer">The XmlWriteManager to write to.</param>
        public override void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            //Write start tag
            writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/schemeClr", "a");
            // The scheme color element gets its val attribute first, then any transforms.
            WriteAttributes(partManager, Val);

            if (this.Group != null)
            {
                this.Group.Save(partManager, saveManager, writer, null);
            }
            //Write an end tag
            writer.WriteEndElement();

        }
        #endregion //Save 

        #endregion //Overrides

        #region ISupportSetProperty Members

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Transforms set on a scheme color are stored on the shared transform group.
            if (this.Group != null)
            {
                this.Group.SetProperty(propId, value);
            }
        }

        #endregion

        #region Static methods
        /// <summary>
        /// Builds a scheme color and optionally sets luminance modulation and offset transforms.
        /// For example, Create(val, 0.75) sets LumMod only and leaves LumOff unset.
        /// </summary>
        public static CT_SchemeColor_DML Create(ST_SchemeColorVal val, double? lumMod = null, double? lumOff = null)
        {
            // Reading Group in the lines below creates the transform group, so no null check is
            // needed.
            var result = new CT_SchemeColor_DML() { Val = val };

            if(lumMod != null)
            {
                // The double is cast to ST_Percentage and wrapped in a CT_Percentage; the group
                // later saves it as a transform child.
                result.Group.LumMod = new CT_Percentage() { Value = (ST_Percentage)lumMod.Value };
            }

            if (lumOff != null)
            {
                // LumOff is set independently of LumMod, so either one, both or neither may be
                // present.
                result.Group.LumOff = new CT_Percentage() { Value = (ST_Percentage)lumOff.Value };
            }

            return result;
        }
        #endregion //Static methods
    }
    #endregion // CT_SchemeColor
    #region CT_PresetColor
    /// <summary>
    /// CT_PresetColor
    /// </summary>
    internal class CT_PresetColor : CT_DMLColorBase, ISupportSetProperty
    {
        #region Constructor
		public CT_PresetColor()
		{
		}
        #endregion

		#region Properties
        #region Val
        /// <summary>
        /// The preset color name; it falls back to the enum default when val is missing or cannot
        /// be parsed.
        /// </summary>
        public ST_PresetColorVal Val { get; set; }
        #endregion //Val
		#endregion //Properties

        #region Read
        internal static CT_PresetColor Read(XmlPartManagerBase partManager)
        {
            // Starts at the enum's zero value, which is what Read returns when no usable val is
            // found.
            ST_PresetColorVal val = 0;

            foreach (var att in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = att.AttributeName;
                var name = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (name)
                {
                    case "val":
                        // A value that fails to parse is replaced by the enum default rather than
                        // throwing.
                        val = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PresetColorVal>(att.Value, default(ST_PresetColorVal));
                        break;
                    default:
                        //Unaccounted attribute encountered
                        System.Diagnostics.Debug.Assert(false, "Unaccounted attribute: " + name);
                        break;
                }
            }

            return new CT_PresetColor() { Val = val };
        }
        #endregion //Read

        #region Write
        /// <summary>
        /// Writes the attributes 
        /// </summary>
        /// <param name="partManager">PartmanagerBase</param>
        /// <param name="val">ST_PresetColorVal </param>
        public static void WriteAttributes(XmlPartManagerBase partManager, ST_PresetColorVal val)
        {
            string value = null;
            // The attribute text is the enum member's name from ToString.
            value = val.ToString();
            partManager.XmlWriteManager.WriteAttribute("val", value);
        }
        #endregion // Write

        #region Overrides

        #region Save
        /// <summary>
        /// Called to save the element out to XLSX.
        /// </summary>
        /// <param name="partManager">The part manager to whom the element belongs.</param>
        /// <param name="saveManager">The WorkbookSaveManagerExcel2007 performing the save operation.</param>
        /// <param name="writer">The XmlWriteManager to write to.</param>
        public override void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            //Write start tag
            writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/prstClr", "a");
            // Attributes come first because children cannot precede them in the start tag.
            WriteAttributes(partManager, Val);

            if (this.Group != null)
            {
                this.Group.Save(partManager, saveManager, writer, null);
            }
            //Write an end tag
            writer.WriteEndElement();

        }
        #endregion //Save 

        #endregion //Overrides

        #region ISupportSetProperty Members

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Each property id and value goes to the transform group.
            if (this.Group != null)
            {
                this.Group.SetProperty(propId, value);
            }
        }

        #endregion
    }
    #endregion // CT_PresetColor
}
