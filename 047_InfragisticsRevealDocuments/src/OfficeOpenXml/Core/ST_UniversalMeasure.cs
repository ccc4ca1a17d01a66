/*
 * Holds a length as a number plus a unit suffix such as "2.5cm", keeping the unit as written so it
 * prints back unchanged. Parsing splits off the last two characters as the unit and reads the rest
 * as a number. Conversions reach twips by chaining unit steps, and EMUs are derived from twips.
 * Equality and hashing use the value and unit as stored, so 1in and 72pt are unequal even though
 * both give 1440 twips.
 */
using System;
using System.Xml.Serialization;
using System.Diagnostics;
using System.Globalization;
using System.Windows;
using Infragistics.Reveal.Documents.Core;
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
	internal struct ST_UniversalMeasure
	{
		private readonly ST_UniversalMeasure_UnitType _unitType;
		private readonly double _value;

		public ST_UniversalMeasure(double value, ST_UniversalMeasure_UnitType unitType)
		{
			_value = value;
			_unitType = unitType;
		}

		public override bool Equals(object obj)
		{
			if (obj is ST_UniversalMeasure == false)
				return false;

			return this == (ST_UniversalMeasure)obj;
		}

		public override int GetHashCode()
		{
			return _unitType.GetHashCode() << 16 ^ _value.GetHashCode();
		}

		public override string ToString()
		{
			return ToStringHelper(_value, _unitType);
		}

		public double? GetDoubleValue()
		{
			// Returns the twip count, so the result is never null.
			return GetTwips();
		}
		
		public long GetEmus()
		{
			return Utilities.TwipsToEMU(GetTwips());
		}

		public double GetTwips()
		{
			return GetTwipsHelper(_value, _unitType);
		}

		public static ST_UniversalMeasure? TryParse(string value)
		{
			double numericValue;
			ST_UniversalMeasure_UnitType unitType;
			// Negative numbers are rejected here, not in TryParseHelper, so "-1cm" yields null.
			if (TryParseHelper(value, out numericValue, out unitType) == false || numericValue < 0)
				return null;

			return new ST_UniversalMeasure(numericValue, unitType);
		}

		public static double GetTwipsHelper(double numericValue, ST_UniversalMeasure_UnitType unitType)
		{
			// Each case converts one step and jumps on: millimeters go to centimeters, centimeters
			// to inches, inches and picas to points, and points to twips, e.g. 25.4mm becomes
			// 2.54cm, then 1in, then 72pt, then 1440 twips.
			switch (unitType)
			{
				case ST_UniversalMeasure_UnitType.centimeters:
					numericValue /= 2.54; // Convert to inches.
					goto case ST_UniversalMeasure_UnitType.inches;

				case ST_UniversalMeasure_UnitType.inches:
					numericValue *= 72; // Convert to points.
					goto case ST_UniversalMeasure_UnitType.points;

				case ST_UniversalMeasure_UnitType.millimeters:
					numericValue /= 10; // Convert to centimeters.
					goto case ST_UniversalMeasure_UnitType.centimeters;

				case ST_UniversalMeasure_UnitType.pc:
				case ST_UniversalMeasure_UnitType.pi:
					numericValue *= 12; // Convert to points.
					goto case ST_UniversalMeasure_UnitType.points;

				case ST_UniversalMeasure_UnitType.points:
					return numericValue * 20; // Convert to twips.

				default:
					Debug.Fail("Unexpected unit type.");
					// An unknown unit returns the number truncated to a whole value, with no
					// conversion.
					return (int)numericValue;
			}
		}

		public static bool TryParseHelper(string value, out double numericValue, out ST_UniversalMeasure_UnitType unitType)
		{
			numericValue = 0;
			unitType = default(ST_UniversalMeasure_UnitType);

			// At least one numeric character plus the two-letter unit is required, so "cm" alone
			// fails.
			if (value.Length < 3)
				return false;

			string retval = value.Substring(0, value.Length - 2);
			string post = value.Substring(value.Length - 2);

			// The suffix match is case-sensitive, so "2CM" fails.
			switch (post)
			{
				case "cm":
					unitType = ST_UniversalMeasure_UnitType.centimeters;
					break;

				case "mm":
					unitType = ST_UniversalMeasure_UnitType.millimeters;
					break;

				case "in":
					unitType = ST_UniversalMeasure_UnitType.inches;
					break;

				case "pt":
					unitType = ST_UniversalMeasure_UnitType.points;
					break;

				case "pc":
					unitType = ST_UniversalMeasure_UnitType.pc;
					break;

				case "pi":
					unitType = ST_UniversalMeasure_UnitType.pi;
					break;

				default:
					return false;
			}
			
			// Thousands separators and exponents are accepted, so "1,000pt" parses as 1000 points.
			if (double.TryParse(retval, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out numericValue) == false)
				return false;

			return true;
		}

		public static string ToStringHelper(double value, ST_UniversalMeasure_UnitType unitType)
		{
			string unitString;
			switch (unitType)
			{
				case ST_UniversalMeasure_UnitType.centimeters: unitString = "cm"; break;
				case ST_UniversalMeasure_UnitType.inches: unitString = "in"; break;
				case ST_UniversalMeasure_UnitType.millimeters: unitString = "mm"; break;
				case ST_UniversalMeasure_UnitType.points: unitString = "pt"; break;
				case ST_UniversalMeasure_UnitType.pc: unitString = "pc"; break;
				case ST_UniversalMeasure_UnitType.pi: unitString = "pi"; break;

				default:
					Debug.Fail("Unexpected unit type.");
					unitString = "pt";
					break;
			}

			// The round-trip "R" format keeps every digit, so parsing the output gives back the
			// same double.
			return value.ToString("R", CultureInfo.InvariantCulture) + unitString;
		}

		public static bool AreEqual(ST_UniversalMeasure a, ST_UniversalMeasure b)
		{
			return a._unitType == b._unitType &&
				   a._value == b._value;
		}

		public static bool operator ==(ST_UniversalMeasure a, ST_UniversalMeasure b)
		{
			return a._unitType == b._unitType &&
				   a._value == b._value;
		}

		public static bool operator !=(ST_UniversalMeasure a, ST_UniversalMeasure b)
		{
			return !(a == b);
		}
	}
}
