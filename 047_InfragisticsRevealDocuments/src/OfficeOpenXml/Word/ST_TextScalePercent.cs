using System;
using System.Linq;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word
{
	/// <summary>
	/// Represents an ECMA-376 ST_TextScalePercent.
	/// <para><b>WARNING</b>: This API is is intended for internal purposes only
    /// and should not be used from user code. This API can and likely will be changed, may not
    /// be supported in future releases and/or versions of the product, and should not be relied
    /// upon in any application.</para>
	/// </summary>
	/// <remarks>
	/// <b>Relevant ECMA-376 definitions:</b>
	/// <code language="XSD">
	/// <![CDATA[
	/// XML Schema Namespace = http://schemas.openxmlformats.org/wordprocessingml/2006/main
	/// <xsd:simpleType name="ST_TextScalePercent">
	///   <xsd:union memberTypes="ST_TextScalePercentOrDecimal ST_PercentageDecimal"/>
	/// </xsd:simpleType>
	/// ]]>
	/// </code>
	/// </remarks>
	/// <seealso cref="ST_TextScale"/>
    internal struct ST_TextScalePercent
    {
		/// <summary>
		/// Kept as given. No range is enforced here, so negative values and values above 100 are
		/// stored unchanged.
		/// </summary>
		private readonly short _value;

		/// <summary>
		/// Creates a new instance.
		/// </summary>
		/// <param name="value">The value.</param>
		public ST_TextScalePercent(short value)
		{
			_value = value;
		}

		#region Object Overrides

		/// <summary>
		/// Returns true if the values are equal.
		/// </summary>
		/// <param name="obj">The object to compare with.</param>
		/// <returns>true if the values are equal, false otherwise.</returns>
		/// <seealso cref="GetHashCode"/>
		/// <seealso cref="op_Equality"/>
		/// <seealso cref="op_Inequality"/>
		public override bool Equals(object obj)
		{
			return this == (obj as ST_TextScalePercent?);
		}

		/// <summary>
		/// Returns the hash code for this instance.
		/// </summary>
		/// <returns>A 32-bit signed integer hash code.</returns>
		/// <seealso cref="Equals"/>
		public override int GetHashCode()
		{
			return _value.GetHashCode();
		}

		/// <summary>
		/// Returns a string representation of the value.
		/// </summary>
		/// <returns>A string value representation.</returns>
		public override string ToString()
		{
			return this.ToString(ST_ConformanceClass.transitional);
		}

		#endregion // Object Overrides
		#region Public Methods

		public string ToString(ST_ConformanceClass conformance)
		{
			// Both forms use the invariant culture, so the output does not depend on machine
			// number settings. 150 gives "150" or "150%".
			switch (conformance)
			{
				case ST_ConformanceClass.transitional:
					{
						return _value.ToString(CultureInfo.InvariantCulture);
					}

				case ST_ConformanceClass.strict:
				// Any conformance other than transitional is written in the strict form, with a
				// trailing percent sign.
				default:
					{
						return _value.ToString(CultureInfo.InvariantCulture) + '%';
					}
			}
		}
        /// <summary>
        /// Returns null instead of throwing for text that is not an integer or is outside the short
        /// range, such as "40000".
        /// </summary>
        public static ST_TextScalePercent? TryParse(string value, ST_ConformanceClass conformance)
        {
            short valueShort;
            switch (conformance)
            {
                case ST_ConformanceClass.transitional:
                    {
                        // NumberStyles.Integer accepts surrounding whitespace and a leading sign,
                        // so " -5 " parses as -5. A percent sign makes it fail.
                        if (!short.TryParse(value.Substring(0, value.Length), NumberStyles.Integer, CultureInfo.InvariantCulture, out valueShort))
                            return null;

                        break;

                    }
                case ST_ConformanceClass.strict:
                default:
                    {
                        // Strict text, and any unknown conformance, must end in '%'. The sign is
                        // stripped before the number is read, so "150%" gives 150 and "150" gives
                        // null.
                        if (string.IsNullOrEmpty(value) || value[value.Length - 1] != '%')
                            return null;

                        if (!short.TryParse(value.Substring(0, value.Length - 1), NumberStyles.Integer, CultureInfo.InvariantCulture, out valueShort))
                            return null;

                        break;
                    }
            }

            return (ST_TextScalePercent)valueShort;
        }
		#endregion // Public Methods
		#region Operators

		/// <summary>
		/// Returns true if the values are equal.
		/// </summary>
		/// <param name="a">The first value.</param>
		/// <param name="b">The second value.</param>
		/// <returns>true if the values are equal, false otherwise.</returns>
		public static bool operator ==(ST_TextScalePercent a, ST_TextScalePercent b)
		{
			return a._value == b._value;
		}

		/// <summary>
		/// Returns true if the values are not equal.
		/// </summary>
		/// <param name="a">The first value.</param>
		/// <param name="b">The second value.</param>
		/// <returns>true if the values are not equal, false otherwise.</returns>
		public static bool operator !=(ST_TextScalePercent a, ST_TextScalePercent b)
		{
			return !(a == b);
		}

		public static implicit operator ST_TextScalePercent(short value)
		{
			return new ST_TextScalePercent(value);
		}

		public static implicit operator short(ST_TextScalePercent value)
		{
			return value._value;
		}

		#endregion // Operators
    }
}
