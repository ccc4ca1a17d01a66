/*
 * Models a chart color style: a list of base colors, a list of variations that adjust them, an
 * optional extension list, and the meth and id attributes. The static Read and Write work on the
 * part manager's current element and handle only the id and meth attributes; colors and variations
 * are not read or written by them. CreateDefault builds a complete style from the six theme accent
 * colors and nine variations.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    /// <summary>
    /// Represents a color style.
    /// </summary>
    /// <remarks>
    /// Written according to ggx/src/schemas/ChartStyle/XSD/ColorStyle.xsd.cs
    /// </remarks>
    internal class CT_ColorStyle
    {
        /// <summary>
        /// Both lists are created here and their setters are private, so Colors and Variations are
        /// never null on an instance; ExtLst, Meth and Id start out null.
        /// </summary>
        public CT_ColorStyle()
        {
            this.Colors = new List<CT_DMLColorBase>();
            this.Variations = new List<CT_ColorStyleVariation>();
        }

        public List<CT_DMLColorBase> Colors { get; private set; }

        public List<CT_ColorStyleVariation> Variations { get; private set; }

        public CT_OfficeArtExtensionList ExtLst { get; set; }

        /// <summary>
        /// Meth and Id stay null until set, and Write skips a null value, so null means the
        /// attribute is absent from the output.
        /// </summary>
        public ST_ColorStyleMethod Meth { get; set; }
        public uint? Id { get; set; }

        #region Read method

        /// <summary>
        /// Reads only the attributes of the element the reader is positioned on and leaves child
        /// elements to the caller. Both outputs are reset to null first, so an absent attribute
        /// comes back as null. Unknown attributes are ignored, and a repeated attribute overwrites
        /// the earlier value.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out ST_ColorStyleMethod meth, out uint? id)
        {
            meth = null;
            id = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qname = attribute.AttributeName;
                // The name is taken in its strict qualified form and compared with the bare
                // attribute names, such as "id" and "meth".
                string attributeName = qname.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeName)
                {
                    case ChartStyleAttributes.meth:
                        meth = ST_ColorStyleMethod.Parse(attribute.Value);
                        break;
                    case ChartStyleAttributes.id:
                        // Parsed with the invariant culture. A non-numeric or out-of-range value
                        // such as "-1" makes UInt32.Parse throw rather than being skipped.
                        id = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                }

            }
        }
        #endregion //Read method

        #region Write method
        /// <summary>
        /// Writes the start element and its attributes only: id first, then meth, and each only
        /// when it is non-null. No end element is written here, so the element is still open on
        /// return and the caller writes any children and closes it.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, uint? id, ST_ColorStyleMethod meth)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "cs");

            //BEGIN Write attributes
            string value = null;
            string name = null;
            if (id != null)
            {
                name = ChartStyleAttributes.id;
                // The invariant culture keeps the digits the same on every locale, so 100 is
                // written as "100".
                value = ((uint)id).ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(name, value);
            }
            if (meth != null)
            {
                name = ChartStyleAttributes.meth;
                // meth goes through ToXLSX. An enum value is written as its member name, and
                // unrecognised text that was read earlier is written back unchanged.
                value = meth.ToXLSX();
                partManager.XmlWriteManager.WriteAttribute(name, value);
            }
            //END Write attributes
        }
        #endregion //Write method

        #region CreateDefault static method

        // http://www.opensource.apple.com/source/Numbers/Numbers-838.2/External_caches/ooxml-master-20130618/ISO29500-1_2012/OfficeOpenXML-XMLSchema-Strict/DrawingML/Charting/ColorStyles/colors1.xml
        public static CT_ColorStyle CreateDefault()
        {
            // Builds the style with method cycle, id 100, the theme colors accent1 to accent6 in
            // that order, and nine variations that are kept in the order they are added.
            CT_ColorStyle colorStyle = new CT_ColorStyle();

            // Attributes
            colorStyle.Meth = new ST_ColorStyleMethod()
            {
                Value1 = ST_ColorStyleMethodEnum.cycle
            };
            colorStyle.Id = 100;

            colorStyle.Colors.Add(new CT_SchemeColor_DML() { Val = ST_SchemeColorVal.accent1 });
            colorStyle.Colors.Add(new CT_SchemeColor_DML() { Val = ST_SchemeColorVal.accent2 });
            colorStyle.Colors.Add(new CT_SchemeColor_DML() { Val = ST_SchemeColorVal.accent3 });
            colorStyle.Colors.Add(new CT_SchemeColor_DML() { Val = ST_SchemeColorVal.accent4 });
            colorStyle.Colors.Add(new CT_SchemeColor_DML() { Val = ST_SchemeColorVal.accent5 });
            colorStyle.Colors.Add(new CT_SchemeColor_DML() { Val = ST_SchemeColorVal.accent6 });

            // 9 variations
            CT_ColorStyleVariation variation = null;
            // The first variation has no modifiers, so it leaves the base color unchanged. The
            // other eight each set a luminance modulation, some with a luminance offset, directly
            // on the variation's Group. This relies on Group already existing after construction.
            variation = new CT_ColorStyleVariation();
            colorStyle.Variations.Add(variation);
            variation = new CT_ColorStyleVariation();
            variation.Group.LumMod = new CT_Percentage() { Value = (ST_Percentage)60d };
            colorStyle.Variations.Add(variation);
            variation = new CT_ColorStyleVariation();
            variation.Group.LumMod = new CT_Percentage() { Value = (ST_Percentage)80d };
            // As DrawingML luminance modifiers, the modulation scales and the offset adds. Read as
            // percentages, a color at 50% luminance becomes 50 × 0.8 + 20 = 60% under this pair.
            variation.Group.LumOff = new CT_Percentage() { Value = (ST_Percentage)20d };
            colorStyle.Variations.Add(variation);
            variation = new CT_ColorStyleVariation();
            variation.Group.LumMod = new CT_Percentage() { Value = (ST_Percentage)80d };
            colorStyle.Variations.Add(variation);
            variation = new CT_ColorStyleVariation();
            variation.Group.LumMod = new CT_Percentage() { Value = (ST_Percentage)60d };
            variation.Group.LumOff = new CT_Percentage() { Value = (ST_Percentage)40d };
            colorStyle.Variations.Add(variation);
            variation = new CT_ColorStyleVariation();
            variation.Group.LumMod = new CT_Percentage() { Value = (ST_Percentage)50d };
            colorStyle.Variations.Add(variation);
            variation = new CT_ColorStyleVariation();
            variation.Group.LumMod = new CT_Percentage() { Value = (ST_Percentage)70d };
            variation.Group.LumOff = new CT_Percentage() { Value = (ST_Percentage)30d };
            colorStyle.Variations.Add(variation);
            variation = new CT_ColorStyleVariation();
            variation.Group.LumMod = new CT_Percentage() { Value = (ST_Percentage)70d };
            colorStyle.Variations.Add(variation);
            variation = new CT_ColorStyleVariation();
            variation.Group.LumMod = new CT_Percentage() { Value = (ST_Percentage)50d };
            variation.Group.LumOff = new CT_Percentage() { Value = (ST_Percentage)50d };
            colorStyle.Variations.Add(variation);

            return colorStyle;
        }
        #endregion //CreateDefault static method

        #region ToString Override
        /// <summary>
        /// Returns a <see cref="T:System.String"/> that represents this instance.
        /// </summary>
        /// <returns>
        /// A <see cref="T:System.String"/> that represents the current <see cref="T:System.Object"/>.
        /// </returns>
        override public string ToString()
        {
            // Returns the runtime type's name, for example "CT_ColorStyle", or the subclass name
            // for a derived instance.
            Type t = this.GetType();
            return t != null ? t.Name : base.ToString();
        }
        #endregion //ToString Override

    }
}
