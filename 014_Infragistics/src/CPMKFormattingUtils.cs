/*
 * Formats numbers for display with optional thousand, million, billion or trillion scaling.
 * AutoDetectMKFormatting picks a scale from the magnitude. MkSuffix and MkValue each resolve Auto
 * the same way, so they agree on a suffix and its divisor. FormatValue combines them with
 * parentheses or plus signs, percent and currency marks, around a native number-to-string
 * conversion.
 */
using System;

namespace Infragistics
{
	public class CPMKFormattingUtils
	{
		/// <summary>
		/// Thresholds are inclusive and use the absolute value: 999 gives None, 1000 gives K, and
		/// -2,500,000 gives M.
		/// </summary>
		public static CPMKFormattingType AutoDetectMKFormatting(double value)
		{
			double absoluteValue = Math.Abs(value);

			CPMKFormattingType format;

			if (absoluteValue >= 1000000000000)
				format = CPMKFormattingType.T;
			else if (absoluteValue >= 1000000000)
				format = CPMKFormattingType.B;
			else if (absoluteValue >= 1000000)
				format = CPMKFormattingType.M;
			else if (absoluteValue >= 1000)
				format = CPMKFormattingType.K;
			else
				format = CPMKFormattingType.None;

			return format;
		}

		/// <summary>
		/// Returns null when no scale applies; FormatValue relies on this to skip both scaling and
		/// the suffix.
		/// </summary>
		public static string MkSuffix(double value, CPMKFormattingType mKFormattingTypeOriginal)
		{
			CPMKFormattingType mKFormattingType = mKFormattingTypeOriginal == CPMKFormattingType.Auto
												  ? AutoDetectMKFormatting(value)
												  : mKFormattingTypeOriginal;

			switch (mKFormattingType) {
			case CPMKFormattingType.T:
				return "T";
			case CPMKFormattingType.B:
				return "B";
			case CPMKFormattingType.M:
				return "M";
			case CPMKFormattingType.K:
				return "K";
			default:
				return null;
			}
		}
		public static double MkValue(double value, CPMKFormattingType mKFormattingTypeOriginal)
		{
			CPMKFormattingType mKFormattingType = mKFormattingTypeOriginal == CPMKFormattingType.Auto
												  ? AutoDetectMKFormatting(value)
												  : mKFormattingTypeOriginal;
			switch (mKFormattingType) {
			case CPMKFormattingType.T:
				return value / 1000000000000;
			case CPMKFormattingType.B:
				return value / 1000000000;
			case CPMKFormattingType.M:
				return value / 1000000;
			case CPMKFormattingType.K:
				return value / 1000;
			default:
				return value;
			}
		}
		/// <summary>
		/// The same formatting with the currency symbol placed on the left.
		/// </summary>
		public static string FormatValue(double value, CPMKFormattingType mKFormattingType,
										 FormatSettingsNegativeNumberMode negativeFormatting, FormatSettingsPositiveNumberMode positiveFormatting,
										 FormatSettingsNumberType valueFormatType, int fractionDigits, bool showGroupingSeparator,
										 string currencySymbol, string locale)
		{
			return FormatValue(value, mKFormattingType, negativeFormatting, positiveFormatting,
										 valueFormatType, fractionDigits, showGroupingSeparator,
										 currencySymbol, true, locale);
		}

		/// <summary>
		/// The sign is captured before scaling, and the suffix is chosen from the original value.
		/// Example: -1,234,567 with Auto, Parens, one digit and "$" on the left is scaled to
		/// -1.234567. It then becomes 1.234567, is formatted with one fraction digit, and gets the
		/// suffix, the parentheses and the symbol, giving "$(1.2M)". A Percent value of 0.125
		/// becomes 12.5 before formatting, then gets "%".
		/// </summary>
		public static string FormatValue(double value, CPMKFormattingType mKFormattingType,
										 FormatSettingsNegativeNumberMode negativeFormatting, FormatSettingsPositiveNumberMode positiveFormatting,
										 FormatSettingsNumberType valueFormatType, int fractionDigits, bool showGroupingSeparator,
										 string currencySymbol, bool currencySymbolLeft, string locale)
		{
			bool isNegative = value < 0;
			string mkSuffix = MkSuffix(value, mKFormattingType);
			if (mkSuffix != null) {
				value = MkValue(value, mKFormattingType);
			}

			if (negativeFormatting == FormatSettingsNegativeNumberMode.Parens && isNegative) {
				value = Math.Abs(value);
			}

			if (valueFormatType == FormatSettingsNumberType.Percent) {
				value *= 100;
			}

			string value_string = NativeStringUtility.ConvertNumberToStringWithFormatEx(value, fractionDigits, showGroupingSeparator);
			// A NaN result returns at once, with no suffix, sign or symbol added.
			if (value_string.Equals("NaN")) {
				return value_string;
			}
			if (mkSuffix != null) {
				value_string = value_string + mkSuffix;
			}

			if (negativeFormatting == FormatSettingsNegativeNumberMode.Parens && isNegative) {
				value_string = "(" + value_string;
				value_string = value_string + ")";
			}
			if (positiveFormatting == FormatSettingsPositiveNumberMode.Plus && !isNegative) {
				value_string = "+" + value_string;
			}

			if (valueFormatType == FormatSettingsNumberType.Percent) {
				value_string = value_string + "%";
			} else if (valueFormatType == FormatSettingsNumberType.Currency && currencySymbol != null) {
				if (currencySymbolLeft) {
					value_string = currencySymbol + value_string;
				} else {
					value_string = value_string + currencySymbol;
				}
			}
			return value_string;
		}

	}
}
