/*
 * Holds a length in EMUs as a long, checked against the range 0 to MaxValue whenever one is built.
 * Strings are parsed as invariant-culture integers and passed through the implicit conversion from
 * long, so parsed values meet the same range check. The value can be read as EMUs, converted to
 * twips, or taken back as a long implicitly.
 */
using System.Xml.Serialization;
using System.Globalization;
using System.Windows;
using Infragistics.Reveal.Documents.Core;
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
	internal struct ST_PositiveCoordinate
	{
		public const double MinValue = (double)0L;
		public const double MaxValue = (double)27273042316900L;

		private readonly long _value;

		public ST_PositiveCoordinate(long emus)
		{
			// Each path in this type that creates a value, including the implicit conversion from
			// long and TryParse, runs through this check.
			Utilities.VerifyValueInRange<ST_PositiveCoordinate>(emus, "emus", MinValue, MaxValue);

			_value = emus;
		}

		public override bool Equals(object obj)
		{
			if (obj is ST_PositiveCoordinate == false)
				return false;

			return this == (ST_PositiveCoordinate)obj;
		}

		public override int GetHashCode()
		{
			return _value.GetHashCode();
		}

		public override string ToString()
		{
			return _value.ToString(CultureInfo.InvariantCulture);
		}

		public long GetEmus()
		{
			return _value;
		}
		
		public double GetTwips()
		{
			return Utilities.EMUToTwips(_value);
		}

		public static ST_PositiveCoordinate Parse(string value)
		{
			ST_PositiveCoordinate? result = TryParse(value);
			if (result != null)
				return result.Value;

			throw Utilities.CreateFormatException<ST_PositiveCoordinate>(value);
		}

		public static ST_PositiveCoordinate? TryParse(string value)
		{
			long result;
			if (long.TryParse(value, NumberStyles.Integer, CultureInfo.InvariantCulture, out result) == false)
				return null;

			// The cast invokes the implicit conversion, so an out-of-range number such as -5 is
			// handed to the range check instead of yielding null.
			return (ST_PositiveCoordinate)result;
		}

		public static bool operator ==(ST_PositiveCoordinate a, ST_PositiveCoordinate b)
		{
			return a._value == b._value;
		}

		public static bool operator !=(ST_PositiveCoordinate a, ST_PositiveCoordinate b)
		{
			return !(a == b);
		}

		public static implicit operator ST_PositiveCoordinate(long value)
		{
			return new ST_PositiveCoordinate(value);
		}

		public static implicit operator long(ST_PositiveCoordinate value)
		{
			return value._value;
		}
	}
}
