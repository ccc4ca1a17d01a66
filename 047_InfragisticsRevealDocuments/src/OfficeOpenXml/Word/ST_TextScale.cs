using System;
using System.Linq;

using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word
{
	/// <summary>
	/// Represents an ECMA-376 ST_TextScale.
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
	/// <xsd:simpleType name="ST_TextScale">
	///   <xsd:restriction base="ST_TextScalePercent"/>
	/// </xsd:simpleType>
	/// ]]>
	/// </code>
	/// </remarks>
	/// <seealso cref="ST_TextScalePercent"/>
    internal struct ST_TextScale
    {
		/// <summary>
		/// The only state. Equality, hashing and the text form all use it, so two instances are
		/// equal exactly when their stored percents are.
		/// </summary>
		private readonly ST_TextScalePercent _value;

		/// <summary>
		/// Creates a new instance.
		/// </summary>
		/// <param name="value">The value.</param>
		public ST_TextScale(ST_TextScalePercent value)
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
			// A null or an object of another type becomes a null nullable. The lifted comparison
			// then returns false instead of throwing.
			return this == (obj as ST_TextScale?);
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
			// Transitional is the default text form, so 150 is written as "150" with no percent
			// sign.
			return this.ToString(ST_ConformanceClass.transitional);
		}

		#endregion // Object Overrides
		#region Public Methods

		public string ToString(ST_ConformanceClass conformance)
		{
            return _value.ToString(conformance);
		}

		/// <summary>
		/// Uses the same rules as TryParse, but unreadable text raises a format exception instead
		/// of returning null.
		/// </summary>
		public static ST_TextScale Parse(string value, ST_ConformanceClass conformance)
		{
            ST_TextScale? temp = ST_TextScale.TryParse(value, conformance);

			if (temp != null)
				return temp.Value;

			throw Utilities.CreateFormatException<ST_TextScale>(value);
		}

		/// <summary>
		/// Parsing is left to the percent type. Returns null whenever that type rejects the text,
		/// such as "150" under strict conformance.
		/// </summary>
		public static ST_TextScale? TryParse(string value, ST_ConformanceClass conformance)
		{
            ST_TextScalePercent? temp = ST_TextScalePercent.TryParse(value, conformance);

			if (temp == null)
				return null;

			return (ST_TextScale)temp.Value;
		}

		#endregion // Public Methods
		#region Operators

		/// <summary>
		/// Returns true if the values are equal.
		/// </summary>
		/// <param name="a">The first value.</param>
		/// <param name="b">The second value.</param>
		/// <returns>true if the values are equal, false otherwise.</returns>
		public static bool operator ==(ST_TextScale a, ST_TextScale b)
		{
			return a._value == b._value;
		}

		/// <summary>
		/// Returns true if the values are not equal.
		/// </summary>
		/// <param name="a">The first value.</param>
		/// <param name="b">The second value.</param>
		/// <returns>true if the values are not equal, false otherwise.</returns>
		public static bool operator !=(ST_TextScale a, ST_TextScale b)
		{
			return !(a == b);
		}

		/// <summary>
		/// The short is kept as is, so converting back with the short operator gives the same
		/// number.
		/// </summary>
		public static implicit operator ST_TextScale(short value)
		{
            return new ST_TextScale((ST_TextScalePercent)value);
		}

		public static implicit operator ST_TextScale(ST_TextScalePercent value)
		{
            return new ST_TextScale(value);
		}

		public static implicit operator short(ST_TextScale value)
		{
			return (short)value._value;
		}

		public static implicit operator ST_TextScalePercent(ST_TextScale value)
		{
            return value._value;
		}

		#endregion // Operators
    }
}
