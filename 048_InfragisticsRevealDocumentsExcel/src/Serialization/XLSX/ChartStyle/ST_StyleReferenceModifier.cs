/*
 * Holds one reference modifier: either a known ST_StyleReferenceModifierEnum member in Value1 or
 * any other text in Value2, so values outside the enum survive a read and write.
 * ST_StyleReferenceModifierList uses Parse for each item it reads and ToXLSX for each item it
 * writes.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    /// <summary>
    /// Represents a style reference modifier.
    /// </summary>
    /// <remarks>
    /// Written according to ggx/src/schemas/ChartStyle/XSD/ColorStyle.xsd.cs
    /// </remarks>
    internal class ST_StyleReferenceModifier
    {
        private ST_StyleReferenceModifierEnum? _value1;
        public ST_StyleReferenceModifierEnum? Value1
        {
            get { return _value1; }
            set { _value1 = value; }
        }
        private string _value2;
        public string Value2
        {
            get { return _value2; }
            set { _value2 = value; }
        }

        #region Parse method

        internal static ST_StyleReferenceModifier Parse(string attributeValue)
        {
            return ParseInternal(attributeValue);
        }
        #endregion //Parse method

        #region ToXLSX method
        internal string ToXLSX()
        {
            return this.ToXLSXInternal();
        }
        #endregion //ToXLSX method

        #region Helpers

        internal static ST_StyleReferenceModifier ParseInternal(string attributeValue)
        {
            ST_StyleReferenceModifier ret = new ST_StyleReferenceModifier();

            ST_StyleReferenceModifierEnum e;
            // Case is ignored, so a known name in any casing is stored in Value1 and later written
            // in the enum's own casing. Anything else, including null, is kept as is in Value2.
            if (ST_StyleReferenceModifierEnum.TryParse(attributeValue, true, out e))
                ret.Value1 = e;
            else
                ret.Value2 = attributeValue;

            return ret;
        }

        /// <summary>
        /// When Value1 is unset, the stored text is returned as is; it is null when Parse was given
        /// null.
        /// </summary>
        internal string ToXLSXInternal()
        {
            // Internal value takes precedence
            if (this.Value1 != null)
                return this.Value1.ToString();

            // not a standard value or Union type
            return this.Value2;
        }
        #endregion //Helpers

    }
}
