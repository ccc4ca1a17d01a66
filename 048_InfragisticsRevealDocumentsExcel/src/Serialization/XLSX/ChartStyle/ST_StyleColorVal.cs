/*
 * Holds a style color value as a three-way union: an unsigned number in Value1, a known name from
 * ST_StyleColorEnum in Value2, or any other text in Value3. Parse tries them in that order and
 * sets exactly one. ToXLSX writes the first one that is set.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    /// <summary>
    /// Represents a style color value.
    /// </summary>
    /// <remarks>
    /// Written according to ggx/src/schemas/ChartStyle/XSD/ColorStyle.xsd.cs
    /// </remarks>
    internal class ST_StyleColorVal
    {
        private uint? _value1;
        public uint? Value1
        {
            get { return _value1; }
            set { _value1 = value; }
        }
        private ST_StyleColorEnum? _value2;
        public ST_StyleColorEnum? Value2
        {
            get { return _value2; }
            set { _value2 = value; }
        }
        private string _value3;
        public string Value3
        {
            get { return _value3; }
            set { _value3 = value; }
        }

        #region Parse method

        internal static ST_StyleColorVal Parse(string attributeValue)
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

        internal static ST_StyleColorVal ParseInternal(string attributeValue)
        {
            ST_StyleColorVal ret = new ST_StyleColorVal();

            uint u;
            // The number test runs first, so "3" is stored as a number rather than as an enum
            // member. NumberStyles.Integer allows surrounding spaces and a leading sign, and a
            // null provider means the current culture. For example, " +4 " parses to 4 and is
            // written back as "4", while "-1" is out of range and falls through to the name test.
            if (UInt32.TryParse(attributeValue, NumberStyles.Integer, null, out u))
            {
                ret.Value1 = u;
            }
            else 
            {
                ST_StyleColorEnum e;
                // Case is ignored. Text that passes neither test, including null, is kept
                // unchanged in Value3.
                if (ST_StyleColorEnum.TryParse(attributeValue, true, out e))
                    ret.Value2 = e;
                else
                {
                    ret.Value3 = attributeValue;
                }
            }

            return ret;
        }

        /// <summary>
        /// Numbers are written with the invariant culture, and enum members are written by name.
        /// </summary>
        internal string ToXLSXInternal()
        {
            // Internal value takes precedence
            if (this.Value1 != null)
                return ((uint)this.Value1).ToString(CultureInfo.InvariantCulture);

            // not a standard value or Union type
            return this.Value2 != null ? this.Value2.ToString() : this.Value3;
        }
        #endregion //Helpers

    }
}
