/*
 * Holds an attribute value that may belong to either of two animation build enums. At most one of
 * the two nullable fields is set, and ST_AnimationBuildType is preferred. Parse turns the text
 * into this object, and ToXLSX turns it back into text.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

	
	// 
	// This code was auto-generated.
	// 
	
    
    internal class ST_AnimationChartBuildType
    {
        /// <summary>
        /// Set only when the text matches a name in ST_AnimationBuildType.
        /// </summary>
        private System.Nullable<ST_AnimationBuildType> _value1;
        /// <summary>
        /// Set only when Value1 failed to parse and the text matches
        /// ST_AnimationChartOnlyBuildType, so both fields are never filled by parsing.
        /// </summary>
        private System.Nullable<ST_AnimationChartOnlyBuildType> _value2;

        public System.Nullable<ST_AnimationBuildType> Value1
        {
            get
            {
                 return this._value1; 
            }
            set
            { 
                this._value1 = value; 
            }
        }

        public System.Nullable<ST_AnimationChartOnlyBuildType> Value2
        {
            get
            {
                 return this._value2; 
            }
            set
            { 
                this._value2 = value; 
            }
        }

        internal static ST_AnimationChartBuildType Parse(string attributeValue)
        {
            return ST_AnimationChartBuildType.ParseInternal(attributeValue);
        }

        internal string ToXLSX()
        {
            return this.ToXLSXInternal();
        }

        /// <summary>
        /// Tries the first enum, then the second, ignoring case each time. Input that is null,
        /// empty or unmatched gives an object with both fields null rather than an exception.
        /// </summary>
        internal static ST_AnimationChartBuildType ParseInternal(string attributeValue)
        {
            ST_AnimationChartBuildType result = new ST_AnimationChartBuildType();
            ST_AnimationBuildType value1;
            // A name found in both enums always lands in Value1.
            if (Enum.TryParse(attributeValue, true, out value1))
            {
                result.Value1 = value1;
            }
            else
            {
                ST_AnimationChartOnlyBuildType value2;
                if (Enum.TryParse(attributeValue, true, out value2))
                {
                    result.Value2 = value2;
                }
            }

            return result;
        }

        /// <summary>
        /// Writes back the enum member's own spelling, not the casing of the original input. When
        /// neither field is set, the result is null.
        /// </summary>
        internal string ToXLSXInternal()
        {
            if (this.Value1 != null)
            {
                return this.Value1.ToString();
            }

            if (this.Value2 != null)
            {
                return this.Value2.ToString();
            }

            return null;
        }
    }
}
