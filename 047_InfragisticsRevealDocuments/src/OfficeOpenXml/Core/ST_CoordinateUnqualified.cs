/*
 * Wraps a long that holds a coordinate in EMUs. GetEmus returns it unchanged and GetTwips converts
 * it through a shared utility. Parsing and ToString both use invariant-culture integer text, so
 * written values read back the same, and implicit conversions let it stand in for a long and back.
 */
using System.Globalization;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
	/// <summary>
	/// Represents the ST_CoordinateUnqualified simple type, a coordinate expressed in EMUs.
	/// </summary>
	internal struct ST_CoordinateUnqualified
	{
		#region Member Variables

		private readonly long _value;

		#endregion //Member Variables

		#region Constructor

		public ST_CoordinateUnqualified(long value)
		{
			_value = value;
		}

		#endregion //Constructor

		#region Public Methods

		public long GetEmus()
		{
			return _value;
		}

		public double GetTwips()
		{
			return Infragistics.Reveal.Documents.Core.Utilities.EMUToTwips(_value);
		}

		public static ST_CoordinateUnqualified Parse(string value)
		{
			// Throws FormatException for text that is not an integer and OverflowException outside
			// long's range.
			return new ST_CoordinateUnqualified(long.Parse(value, NumberStyles.Integer, CultureInfo.InvariantCulture));
		}

		public static ST_CoordinateUnqualified? TryParse(string value)
		{
			long result;
			// For example, "-12700" parses to -12700, while "1.5", "12pt" or a number too large
			// for long gives null and no exception.
			if (long.TryParse(value, NumberStyles.Integer, CultureInfo.InvariantCulture, out result))
				return new ST_CoordinateUnqualified(result);

			return null;
		}

		#endregion //Public Methods

		#region Base class overrides

		public override string ToString()
		{
			// Invariant culture keeps digits and the minus sign free of local settings, so the
			// text matches what Parse accepts.
			return _value.ToString(CultureInfo.InvariantCulture);
		}

		#endregion //Base class overrides

		#region Operators

		public static implicit operator long(ST_CoordinateUnqualified value)
		{
			return value._value;
		}

		public static implicit operator ST_CoordinateUnqualified(long value)
		{
			return new ST_CoordinateUnqualified(value);
		}

		#endregion //Operators
	}
}
