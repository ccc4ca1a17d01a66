/*
 * Holds one modifier from a style entry's mods list: either a known ST_StyleEntryModifierEnum
 * member in Value1 or any other text in Value2. ST_StyleEntryModifierList runs each list item
 * through Parse and joins the ToXLSX results with spaces.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    /// <summary>
    /// Represents a style entry modifier.
    /// </summary>
    /// <remarks>
    /// Written according to ggx/src/schemas/ChartStyle/XSD/ColorStyle.xsd.cs
    /// </remarks>
    internal class ST_StyleEntryModifier
    {
        private ST_StyleEntryModifierEnum? _value1;
        public ST_StyleEntryModifierEnum? Value1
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

        internal static ST_StyleEntryModifier Parse(string attributeValue)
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

        internal static ST_StyleEntryModifier ParseInternal(string attributeValue)
        {
            ST_StyleEntryModifier ret = new ST_StyleEntryModifier();

            ST_StyleEntryModifierEnum e;
            // Names match regardless of case. Anything else, including null, is kept as text so
            // that it is written back unchanged.
            if (ST_StyleEntryModifierEnum.TryParse(attributeValue, true, out e))
                ret.Value1 = e;
            else
                ret.Value2 = attributeValue;

            return ret;
        }

        /// <summary>
        /// When Value1 is unset, this returns Value2, which is null only if Parse was given null or
        /// the properties were cleared.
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
