/*
 * Holds an angle as a whole count of units at 60000 per degree, read from and written to an
 * invariant-culture integer string. Degrees become units by multiplying and rounding to an
 * integer, and units become degrees by dividing, so 1.5 degrees is 90000 units and back again.
 */
using System.Xml.Serialization;
using System.Globalization;
using System.Windows;
using Infragistics.Reveal.Documents.Core;
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
	internal struct ST_Angle
	{
		public const float UnitsPerDegree = 60000;

		private readonly int _value;

		private ST_Angle(int value)
		{
			_value = value;
		}

		public override bool Equals(object obj)
		{
			if (obj is ST_Angle == false)
				return false;

			return this == (ST_Angle)obj;
		}

		public override int GetHashCode()
		{
			return _value.GetHashCode();
		}

		public override string ToString()
		{
			return _value.ToString(CultureInfo.InvariantCulture);
		}

		public static ST_Angle FromDegrees(float degrees)
		{
			// Zero skips the multiply and rounding; any other value is scaled, rounded by the
			// utility and then cast to int, e.g. 0.25 degrees gives 15000.
			return new ST_Angle(degrees == 0 ? 0 : (int)Utilities.MidpointRoundingAwayFromZero(degrees * UnitsPerDegree));
		}

		public static int DegreesToUnits(double degrees)
		{
			if (degrees != 0)
				return (int)Utilities.MidpointRoundingAwayFromZero(degrees * UnitsPerDegree);
			else
				return 0;
		}

		public static ST_Angle Parse(string value)
		{
			ST_Angle? result = TryParse(value);
			if (result != null)
				return result.Value;

			throw Utilities.CreateFormatException<ST_Angle>(value);
		}

		public static double ToDegrees(int units)
		{
			return units / UnitsPerDegree;
		}

		public float ToDegrees()
		{
			return (float)ToDegrees(_value);
		}

		public static ST_Angle? TryParse(string value)
		{
			int result;
			// Only a plain integer is accepted, so "1.5" yields null, and no range check is
			// applied to the parsed number.
			if (int.TryParse(value, NumberStyles.Integer, CultureInfo.InvariantCulture, out result) == false)
				return null;

			return new ST_Angle(result);
		}

		public static bool AreEqual(ST_Angle a, ST_Angle b)
		{
			return a._value == b._value;
		}

		public static bool operator ==(ST_Angle a, ST_Angle b)
		{
			return a._value == b._value;
		}

		public static bool operator !=(ST_Angle a, ST_Angle b)
		{
			return !(a == b);
		}
	}
}
