/*
 * Translates conditional formatting values between the Office Open XML enumerations (the ST_
 * types) and the workbook model's own enumerations, in both directions. Each To method turns a
 * value read from a package into its model equivalent, and each From method turns a model value
 * back into the value to be written. The methods are stateless and independent of each other, so
 * they can be called in any order. Inputs with no explicit case fall back to a fixed default
 * rather than throwing. Not every mapping is one to one: the four text rule kinds merge into a
 * single model type on reading, so writing needs a separate text operator to get the specific kind
 * back.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;
using Infragistics.Reveal.Documents.Excel.ShapesInternal;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	/// <summary>
	/// Static, so it holds no shared state. The defaults in the unmatched branches decide what an
	/// unexpected value becomes, so changing one changes what is read or written for every such
	/// value.
	/// </summary>
	internal static class EnumConverter
	{
		#region ST_CfType

		/// <summary>
		/// Gets its result by starting from CellValue and overwriting it in the matching case. For
		/// example, top10 becomes Rank and aboveAverage becomes Average.
		/// </summary>
		public static FormatConditionType ToFormatConditionType(ST_CfType value)
		{
			// Initial value, which is also the result for any ST_CfType member that has no case
			// below.
			FormatConditionType result = FormatConditionType.CellValue;

			switch (value)
			{
				case ST_CfType.aboveAverage:
					result = FormatConditionType.Average;
					break;
				// Four distinct file kinds all become TextString, so the result alone cannot tell
				// beginsWith from endsWith. The specific kind has to be carried by a
				// FormatConditionTextOperator, which is the value FromFormatConditionType takes to
				// reverse this.
				case ST_CfType.beginsWith:
				case ST_CfType.containsText:
				case ST_CfType.endsWith:
				case ST_CfType.notContainsText:
					result = FormatConditionType.TextString;
					break;
				case ST_CfType.cellIs:
					result = FormatConditionType.CellValue;
					break;
				case ST_CfType.colorScale:
					result = FormatConditionType.ColorScale;
					break;
				case ST_CfType.containsBlanks:
					result = FormatConditionType.Blanks;
					break;
				case ST_CfType.notContainsBlanks:
					result = FormatConditionType.NoBlanks;
					break;
				case ST_CfType.containsErrors:
					result = FormatConditionType.Errors;
					break;
				case ST_CfType.notContainsErrors:
					result = FormatConditionType.NoErrors;
					break;
				case ST_CfType.dataBar:
					result = FormatConditionType.DataBar;
					break;
				case ST_CfType.duplicateValues:
					result = FormatConditionType.DuplicateValues;
					break;
				case ST_CfType.uniqueValues:
					result = FormatConditionType.UniqueValues;
					break;
				case ST_CfType.expression:
					result = FormatConditionType.Expression;
					break;
				case ST_CfType.iconSet:
					result = FormatConditionType.IconSets;
					break;
				case ST_CfType.timePeriod:
					result = FormatConditionType.TimePeriod;
					break;
				case ST_CfType.top10:
					result = FormatConditionType.Rank;
					break;
			}

			return result;
		}

		/// <summary>
		/// A non-null textOperator wins over value entirely, so value is never looked at in that
		/// case. For example, value CellValue with textOperator BeginsWith yields beginsWith, not
		/// cellIs.
		/// </summary>
		public static ST_CfType FromFormatConditionType(FormatConditionType value, FormatConditionTextOperator? textOperator)
		{
			if (textOperator != null)
			{
				switch (textOperator.Value)
				{
					case FormatConditionTextOperator.Contains:
						return ST_CfType.containsText;
					case FormatConditionTextOperator.DoesNotContain:
						return ST_CfType.notContainsText;
					case FormatConditionTextOperator.BeginsWith:
						return ST_CfType.beginsWith;
					case FormatConditionTextOperator.EndsWith:
						return ST_CfType.endsWith;
					// Used for a text operator value outside the four listed, so such a rule is
					// still written as a text rule.
					default:
						return ST_CfType.containsText;
				}
			}

			switch (value)
			{
				case FormatConditionType.Average:
					return ST_CfType.aboveAverage;
				case FormatConditionType.Blanks:
					return ST_CfType.containsBlanks;
				case FormatConditionType.CellValue:
					return ST_CfType.cellIs;
				case FormatConditionType.ColorScale:
					return ST_CfType.colorScale;
				case FormatConditionType.DataBar:
					return ST_CfType.dataBar;
				case FormatConditionType.DuplicateValues:
					return ST_CfType.duplicateValues;
				case FormatConditionType.Errors:
					return ST_CfType.containsErrors;
				case FormatConditionType.Expression:
					return ST_CfType.expression;
				case FormatConditionType.IconSets:
					return ST_CfType.iconSet;
				case FormatConditionType.NoBlanks:
					return ST_CfType.notContainsBlanks;
				case FormatConditionType.NoErrors:
					return ST_CfType.notContainsErrors;
				case FormatConditionType.Rank:
					return ST_CfType.top10;
				case FormatConditionType.TimePeriod:
					return ST_CfType.timePeriod;
				case FormatConditionType.UniqueValues:
					return ST_CfType.uniqueValues;
				// A TextString rule passed without a textOperator comes out as cellIs. A text rule
				// therefore only keeps its kind through reading and writing if the caller passes
				// its operator.
				case FormatConditionType.TextString:
				default:
					return ST_CfType.cellIs;
			}
		}

		#endregion ST_CfType
		#region ST_TimePeriod
		/// <summary>
		/// Takes a nullable value. Null, meaning no period was given, returns Today, the same as an
		/// unmatched member.
		/// </summary>
		public static FormatConditionTimePeriod ToFormatConditionTimePeriod(ST_TimePeriod? value)
		{
			// Today serves both as the null result and as the fallback when no case matches.
			FormatConditionTimePeriod result = FormatConditionTimePeriod.Today;
			if (value == null)
				return result;

			switch (value.Value)
			{
				case ST_TimePeriod.last7Days:
					result = FormatConditionTimePeriod.LastSevenDays;
					break;
				case ST_TimePeriod.lastMonth:
					result = FormatConditionTimePeriod.LastMonth;
					break;
				case ST_TimePeriod.lastWeek:
					result = FormatConditionTimePeriod.LastWeek;
					break;
				case ST_TimePeriod.nextMonth:
					result = FormatConditionTimePeriod.NextMonth;
					break;
				case ST_TimePeriod.nextWeek:
					result = FormatConditionTimePeriod.NextWeek;
					break;
				case ST_TimePeriod.thisMonth:
					result = FormatConditionTimePeriod.ThisMonth;
					break;
				case ST_TimePeriod.thisWeek:
					result = FormatConditionTimePeriod.ThisWeek;
					break;
				case ST_TimePeriod.today:
					result = FormatConditionTimePeriod.Today;
					break;
				case ST_TimePeriod.tomorrow:
					result = FormatConditionTimePeriod.Tomorrow;
					break;
				case ST_TimePeriod.yesterday:
					result = FormatConditionTimePeriod.Yesterday;
					break;
			}

			return result;
		}

		/// <summary>
		/// The inverse of ToFormatConditionTimePeriod. Every listed model value maps back to the
		/// member it came from, and anything else is written as today.
		/// </summary>
		public static ST_TimePeriod FromFormatConditionTimePeriod(FormatConditionTimePeriod value)
		{
			switch (value)
			{
				case FormatConditionTimePeriod.LastMonth:
					return ST_TimePeriod.lastMonth;
				case FormatConditionTimePeriod.LastSevenDays:
					return ST_TimePeriod.last7Days;
				case FormatConditionTimePeriod.LastWeek:
					return ST_TimePeriod.lastWeek;
				case FormatConditionTimePeriod.NextMonth:
					return ST_TimePeriod.nextMonth;
				case FormatConditionTimePeriod.NextWeek:
					return ST_TimePeriod.nextWeek;
				case FormatConditionTimePeriod.ThisMonth:
					return ST_TimePeriod.thisMonth;
				case FormatConditionTimePeriod.ThisWeek:
					return ST_TimePeriod.thisWeek;
				case FormatConditionTimePeriod.Today:
					return ST_TimePeriod.today;
				case FormatConditionTimePeriod.Tomorrow:
					return ST_TimePeriod.tomorrow;
				case FormatConditionTimePeriod.Yesterday:
					return ST_TimePeriod.yesterday;
				default:
					return ST_TimePeriod.today;
			}
		}

		#endregion ST_TimePeriod

		#region ST_ConditionalFormattingOperator

		/// <summary>
		/// Splits one file operator into two nullable outputs. Comparison operators fill
		/// conditionOperator, and the four text operators fill containsOperator. For listed values,
		/// exactly one output is non-null. For an unlisted value, both stay null.
		/// </summary>
		public static void ToOperator(ST_ConditionalFormattingOperator value, out FormatConditionOperator? conditionOperator,
			out FormatConditionTextOperator? containsOperator)
		{
			// Both out parameters must be assigned on every path, and setting them to null first
			// is what lets an unmatched value leave both null.
			conditionOperator = null;
			containsOperator = null;
			switch (value)
			{
				case ST_ConditionalFormattingOperator.beginsWith:
				case ST_ConditionalFormattingOperator.containsText:
				case ST_ConditionalFormattingOperator.endsWith:
				case ST_ConditionalFormattingOperator.notContains:
					// The outer cases only route the four text operators to this branch. This
					// inner switch tests value again to pick which text operator it is.
					switch (value)
					{
						case ST_ConditionalFormattingOperator.beginsWith:
							containsOperator = FormatConditionTextOperator.BeginsWith;
							break;
						case ST_ConditionalFormattingOperator.endsWith:
							containsOperator = FormatConditionTextOperator.EndsWith;
							break;
						case ST_ConditionalFormattingOperator.containsText:
							containsOperator = FormatConditionTextOperator.Contains;
							break;
						case ST_ConditionalFormattingOperator.notContains:
							containsOperator = FormatConditionTextOperator.DoesNotContain;
							break;
					}
					break;
				case ST_ConditionalFormattingOperator.between:
					conditionOperator = FormatConditionOperator.Between;
					break;
				case ST_ConditionalFormattingOperator.equal:
					conditionOperator = FormatConditionOperator.Equal;
					break;
				case ST_ConditionalFormattingOperator.greaterThan:
					conditionOperator = FormatConditionOperator.Greater;
					break;
				case ST_ConditionalFormattingOperator.greaterThanOrEqual:
					conditionOperator = FormatConditionOperator.GreaterEqual;
					break;
				case ST_ConditionalFormattingOperator.lessThan:
					conditionOperator = FormatConditionOperator.Less;
					break;
				case ST_ConditionalFormattingOperator.lessThanOrEqual:
					conditionOperator = FormatConditionOperator.LessEqual;
					break;
				case ST_ConditionalFormattingOperator.notBetween:
					conditionOperator = FormatConditionOperator.NotBetween;
					break;
				case ST_ConditionalFormattingOperator.notEqual:
					conditionOperator = FormatConditionOperator.NotEqual;
					break;
			}
		}

		/// <summary>
		/// Comparison overload. Any operator without a case here becomes greaterThan.
		/// </summary>
		public static ST_ConditionalFormattingOperator FromOperator(FormatConditionOperator conditionOperator)
		{
			switch (conditionOperator)
			{
				case FormatConditionOperator.Between:
					return ST_ConditionalFormattingOperator.between;
				case FormatConditionOperator.Equal:
					return ST_ConditionalFormattingOperator.equal;
				case FormatConditionOperator.Greater:
					return ST_ConditionalFormattingOperator.greaterThan;
				case FormatConditionOperator.GreaterEqual:
					return ST_ConditionalFormattingOperator.greaterThanOrEqual;
				case FormatConditionOperator.Less:
					return ST_ConditionalFormattingOperator.lessThan;
				case FormatConditionOperator.LessEqual:
					return ST_ConditionalFormattingOperator.lessThanOrEqual;
				case FormatConditionOperator.NotBetween:
					return ST_ConditionalFormattingOperator.notBetween;
				case FormatConditionOperator.NotEqual:
					return ST_ConditionalFormattingOperator.notEqual;
				default:
					return ST_ConditionalFormattingOperator.greaterThan;
			}
		}

		/// <summary>
		/// Text overload, chosen by the compiler from the argument's type. It gives the same
		/// mapping as FromFormatConditionTextOperator, and an unlisted value becomes containsText.
		/// </summary>
		public static ST_ConditionalFormattingOperator FromOperator(FormatConditionTextOperator containsOperator)
		{
			switch (containsOperator)
			{
				case FormatConditionTextOperator.BeginsWith:
					return ST_ConditionalFormattingOperator.beginsWith;
				case FormatConditionTextOperator.Contains:
					return ST_ConditionalFormattingOperator.containsText;
				case FormatConditionTextOperator.DoesNotContain:
					return ST_ConditionalFormattingOperator.notContains;
				case FormatConditionTextOperator.EndsWith:
					return ST_ConditionalFormattingOperator.endsWith;
				default:
					return ST_ConditionalFormattingOperator.containsText;
			}
		}

		#endregion ST_ConditionalFormattingOperator

		#region ST_CfvoType

		/// <summary>
		/// Converts the value type of a threshold point. Starts from Percentage, which is the
		/// result for any member with no case, so the explicit percent case gives the same value as
		/// the fallback.
		/// </summary>
		public static FormatConditionValueType ToFormatConditionValueType(ST_CfvoType value)
		{
			FormatConditionValueType result = FormatConditionValueType.Percentage;
			switch (value)
			{
				case ST_CfvoType.min:
					result = FormatConditionValueType.LowestValue;
					break;
				case ST_CfvoType.max:
					result = FormatConditionValueType.HighestValue;
					break;
				case ST_CfvoType.num:
					result = FormatConditionValueType.Number;
					break;
				case ST_CfvoType.percent:
					result = FormatConditionValueType.Percentage;
					break;
				case ST_CfvoType.percentile:
					result = FormatConditionValueType.Percentile;
					break;
				case ST_CfvoType.formula:
					result = FormatConditionValueType.Formula;
					break;
				case ST_CfvoType.autoMin:
					result = FormatConditionValueType.AutomaticMinimum;
					break;
				case ST_CfvoType.autoMax:
					result = FormatConditionValueType.AutomaticMaximum;
					break;
			}
			return result;
		}

		/// <summary>
		/// Reverse of ToFormatConditionValueType. An unlisted model value is written as percent,
		/// matching the reading default.
		/// </summary>
		public static ST_CfvoType FromFormatConditionValueType(FormatConditionValueType value)
		{
			switch (value)
			{
				case FormatConditionValueType.AutomaticMaximum:
					return ST_CfvoType.autoMax;
				case FormatConditionValueType.AutomaticMinimum:
					return ST_CfvoType.autoMin;
				case FormatConditionValueType.Formula:
					return ST_CfvoType.formula;
				case FormatConditionValueType.HighestValue:
					return ST_CfvoType.max;
				case FormatConditionValueType.LowestValue:
					return ST_CfvoType.min;
				case FormatConditionValueType.Number:
					return ST_CfvoType.num;
				case FormatConditionValueType.Percentage:
					return ST_CfvoType.percent;
				case FormatConditionValueType.Percentile:
					return ST_CfvoType.percentile;
				default:
					return ST_CfvoType.percent;
			}
		}

		#endregion ST_CfvoType

		#region Databar enums

		/// <summary>
		/// Only l2r and r2l have explicit cases. context and any other value become Context.
		/// </summary>
		public static DataBarDirection ToDataBarDirection(ST_DataBarDirection value)
		{
			switch (value)
			{
				case ST_DataBarDirection.l2r:
					return DataBarDirection.LeftToRight;
				case ST_DataBarDirection.r2l:
					return DataBarDirection.RightToLeft;
				default:
					return DataBarDirection.Context;
			}
		}

		/// <summary>
		/// Mirror of ToDataBarDirection. Context and any unlisted value are written as context.
		/// </summary>
		public static ST_DataBarDirection FromDataBarDirection(DataBarDirection value)
		{
			switch (value)
			{
				case DataBarDirection.LeftToRight:
					return ST_DataBarDirection.l2r;
				case DataBarDirection.RightToLeft:
					return ST_DataBarDirection.r2l;
				default:
					return ST_DataBarDirection.context;
			}
		}

		/// <summary>
		/// none and middle map directly. automatic and any unlisted value become Automatic.
		/// </summary>
		public static DataBarAxisPosition ToDataBarAxisPosition(ST_DataBarAxisPosition value)
		{
			switch (value)
			{
				case ST_DataBarAxisPosition.none:
					return DataBarAxisPosition.None;
				case ST_DataBarAxisPosition.middle:
					return DataBarAxisPosition.Midpoint;
				default:
					return DataBarAxisPosition.Automatic;
			}
		}

		/// <summary>
		/// Automatic and the default branch give the same result, so any unlisted model value is
		/// written as automatic.
		/// </summary>
		public static ST_DataBarAxisPosition FromDataBarAxisPosition(DataBarAxisPosition value)
		{
			switch (value)
			{
				case DataBarAxisPosition.Automatic:
					return ST_DataBarAxisPosition.automatic;
				case DataBarAxisPosition.None:
					return ST_DataBarAxisPosition.none;
				case DataBarAxisPosition.Midpoint:
					return ST_DataBarAxisPosition.middle;
				default:
					return ST_DataBarAxisPosition.automatic;
			}
		}

		/// <summary>
		/// The file holds a boolean gradient flag where the model holds an enum, so true maps to
		/// Gradient and false to SolidColor.
		/// </summary>
		public static DataBarFillType ToDataBarFillType(bool hasGradient)
		{
			if (hasGradient)
				return DataBarFillType.Gradient;
			return DataBarFillType.SolidColor;
		}

		/// <summary>
		/// Inverse of ToDataBarFillType. Only Gradient gives true, and SolidColor or any other
		/// value gives false.
		/// </summary>
		public static bool DataBarFillTypeToHasGradient(DataBarFillType value)
		{
			return value == DataBarFillType.Gradient;
		}

		#endregion Databar enums

		#region Backward compatibility

		/// <summary>
		/// Gives the same results as FromOperator(FormatConditionTextOperator), including the
		/// containsText default. It has its own name, so a caller never depends on overload
		/// resolution.
		/// </summary>
		public static ST_ConditionalFormattingOperator FromFormatConditionTextOperator(FormatConditionTextOperator textOperator)
		{
			switch (textOperator)
			{
				case FormatConditionTextOperator.BeginsWith:
					return ST_ConditionalFormattingOperator.beginsWith;

				case FormatConditionTextOperator.Contains:
					return ST_ConditionalFormattingOperator.containsText;

				case FormatConditionTextOperator.DoesNotContain:
					return ST_ConditionalFormattingOperator.notContains;

				case FormatConditionTextOperator.EndsWith:
					return ST_ConditionalFormattingOperator.endsWith;

				default:
					return ST_ConditionalFormattingOperator.containsText;
			}
		}

		#endregion Backward compatibility
	}
}
