/*
 * Holds a coordinate in one of two forms: a plain integer EMU coordinate or a universal measure,
 * each kept in its own nullable field. GetEmus, GetTwips and ToString check the integer form
 * first, then the measure, and fall back to 0 or an empty string when neither is set. TryParse
 * tries the integer form before the measure, and Parse wraps TryParse and throws when both fail.
 * The implicit conversions let a long or either inner type be assigned straight to an
 * ST_Coordinate.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
	/// <summary>
	/// Represents the ST_Coordinate simple type, which holds either an unqualified coordinate or a universal measure.
	/// </summary>
	internal struct ST_Coordinate
	{
		#region Member Variables

		/// <summary>
		/// Each constructor sets one of these and clears the other; a default(ST_Coordinate) has
		/// both null.
		/// </summary>
		private ST_CoordinateUnqualified? _value1;
		private ST_UniversalMeasure? _value2;

		#endregion //Member Variables

		#region Constructors

		public ST_Coordinate(ST_CoordinateUnqualified value)
		{
			_value1 = value;
			_value2 = null;
		}

		public ST_Coordinate(ST_UniversalMeasure value)
		{
			_value1 = null;
			_value2 = value;
		}

		#endregion //Constructors

		#region Public Methods

		public long GetEmus()
		{
			if (_value1 != null)
				return _value1.Value.GetEmus();

			if (_value2 != null)
				return _value2.Value.GetEmus();

			// Only reached by a default struct, which counts as zero.
			return 0;
		}

		public double GetTwips()
		{
			if (_value1 != null)
				return _value1.Value.GetTwips();

			if (_value2 != null)
				return _value2.Value.GetTwips();

			return 0;
		}

		public static ST_Coordinate Parse(string value)
		{
			ST_Coordinate? result = ST_Coordinate.TryParse(value);
			if (result != null)
				return result.Value;

			// The exception comes from the shared utility, so a bad value fails the same way as
			// other simple types.
			throw Infragistics.Reveal.Documents.Core.Utilities.CreateFormatException<ST_Coordinate>(value);
		}

		public static ST_Coordinate? TryParse(string value)
		{
			// The integer form is tried first, so "914400" becomes an unqualified coordinate, and
			// only text that long parsing rejects reaches ST_UniversalMeasure.TryParse.
			ST_CoordinateUnqualified? unqualified = ST_CoordinateUnqualified.TryParse(value);
			if (unqualified != null)
				return new ST_Coordinate(unqualified.Value);

			ST_UniversalMeasure? measure = ST_UniversalMeasure.TryParse(value);
			if (measure != null)
				return new ST_Coordinate(measure.Value);

			return null;
		}

		public static ST_Coordinate FromLong(long value)
		{
			return new ST_Coordinate(new ST_CoordinateUnqualified(value));
		}

		#endregion //Public Methods

		#region Base class overrides

		public override string ToString()
		{
			if (_value1 != null)
				return _value1.Value.ToString();

			if (_value2 != null)
				return _value2.Value.ToString();

			// A default struct turns into an empty string.
			return string.Empty;
		}

		#endregion //Base class overrides

		#region Operators

		public static implicit operator ST_Coordinate(long value)
		{
			return new ST_Coordinate(new ST_CoordinateUnqualified(value));
		}

		public static implicit operator ST_Coordinate(ST_CoordinateUnqualified value)
		{
			return new ST_Coordinate(value);
		}

		/// <summary>
		/// Reading _value1.Value throws InvalidOperationException when the coordinate holds a
		/// universal measure or is default.
		/// </summary>
		public static explicit operator ST_CoordinateUnqualified(ST_Coordinate value)
		{
			return value._value1.Value;
		}

		public static implicit operator ST_Coordinate(ST_UniversalMeasure value)
		{
			return new ST_Coordinate(value);
		}

		#endregion //Operators
	}
}
