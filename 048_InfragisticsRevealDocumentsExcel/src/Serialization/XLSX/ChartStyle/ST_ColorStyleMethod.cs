/*
 * Holds the meth attribute as a small union: a known method from ST_ColorStyleMethodEnum in
 * Value1, or any other text kept as is in Value2. Parse assigns exactly one of the two, and ToXLSX
 * writes back whichever is set, so unknown values survive a read and write.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    /// <summary>
    /// Represents a color style method.
    /// </summary>
    /// <remarks>
    /// Written according to ggx/src/schemas/ChartStyle/XSD/ColorStyle.xsd.cs
    /// </remarks>
    internal class ST_ColorStyleMethod
    {
        private ST_ColorStyleMethodEnum? _value1;
        public ST_ColorStyleMethodEnum? Value1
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

        internal static ST_ColorStyleMethod Parse(string attributeValue)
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

        internal static ST_ColorStyleMethod ParseInternal(string attributeValue)
        {
            ST_ColorStyleMethod ret = new ST_ColorStyleMethod();

            ST_ColorStyleMethodEnum e;
            // Matching ignores case, so "CYCLE" becomes cycle. Enum.TryParse also accepts numeric
            // text, so "0" lands in Value1 as well. A null input fails the match and is stored as
            // a null Value2.
            if (ST_ColorStyleMethodEnum.TryParse(attributeValue, true, out e))
                ret.Value1 = e;
            else
                ret.Value2 = attributeValue;

            return ret;
        }

        internal string ToXLSXInternal()
        {
            // Internal value takes precedence
            if (this.Value1 == null)
                return this.Value2;

            // The enum member name is written, so the "CYCLE" read above is written back as
            // "cycle".
            return this.Value1.ToString();
        }
        #endregion //Helpers

    }
}
