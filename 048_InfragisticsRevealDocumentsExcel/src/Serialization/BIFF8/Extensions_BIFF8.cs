/*
 * Converts conditional-formatting values between the BIFF8 record types (CfType, CfTemplate,
 * CfOperator, CfVo and their kin) and the workbook's conditional-format model, in both directions,
 * as extension methods. The methods that return model values, together with the InitializeFrom
 * overloads, serve loading: they turn record enums into model enums and fill condition values,
 * colour-scale criteria and icon criteria from CfVo data, parsing formulas through
 * ConditionFactory_BIFF8. The ToCf methods and ToIconSet serve saving and map model values back to
 * record values. No state is kept between calls, and many of the switch mappings return a fixed
 * default for any value they do not list.
 */
using System;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8
{


	/// <summary>
	/// Provides utility methods for converting BIFF8 conditional formatting entities to document entities and back.
	/// </summary>
	internal static class Extensions_BIFF8
	{
		#region FormatConditionType

		/// <summary>
		/// Any CfType not listed falls through to CellValue. FormulaIs always becomes Expression,
		/// so the finer model types that ToCfType writes as FormulaIs (Average, Blanks, TextString
		/// and the rest) are not recovered by this method alone.
		/// </summary>
		public static FormatConditionType ToFormatConditionType(this CfType cfType)
		{
			switch (cfType)
			{
				case CfType.CellValueIs:
					return FormatConditionType.CellValue;
				case CfType.FormulaIs:
					return FormatConditionType.Expression;
				case CfType.FilterAKATopTen:
					return FormatConditionType.Rank;
				case CfType.ColorScale:
					return FormatConditionType.ColorScale;
				case CfType.DataBar:
					return FormatConditionType.DataBar;
				case CfType.IconSet:
					return FormatConditionType.IconSets;
			}
			return FormatConditionType.CellValue;
		}

		#endregion //FormatConditionType

		#region FormatConditionAboveBelow

		/// <summary>
		/// The standard-deviation flag only affects the strict above and below templates, and the
		/// "or equal" templates ignore it. For example, BelowAverage with isStdDev true gives
		/// BelowStandardDeviation. ToCfTemplate folds both variants back into BelowAverage, so the
		/// caller must supply the flag separately on load. An unlisted template gives AboveAverage.
		/// </summary>
		public static FormatConditionAboveBelow ToFormatConditionAboveBelow(this CfTemplate instance, bool isStdDev)
		{
			switch (instance)
			{
				case CfTemplate.AboveAverage:
					if (isStdDev)
						return FormatConditionAboveBelow.AboveStandardDeviation;
					else
						return FormatConditionAboveBelow.AboveAverage;

				case CfTemplate.BelowAverage:
					if (isStdDev)
						return FormatConditionAboveBelow.BelowStandardDeviation;
					else
						return FormatConditionAboveBelow.BelowAverage;

				case CfTemplate.AboveOrEqualToAverage:
					return FormatConditionAboveBelow.EqualAboveAverage;

				case CfTemplate.BelowOrEqualToAverage:
					return FormatConditionAboveBelow.EqualBelowAverage;
			}
			return FormatConditionAboveBelow.AboveAverage;
		}

		#endregion //FormatConditionAboveBelow

		#region FormatConditionOperator

		/// <summary>
		/// CfOperator.Equal has no case of its own and reaches Equal through the fallback, as does
		/// any unlisted value. Only GreaterThan and LessThan change names, to Greater and Less.
		/// </summary>
		public static FormatConditionOperator ToFormatConditionOperator(this CfOperator instance)
		{
			switch (instance)
			{
				case CfOperator.Between:
					return FormatConditionOperator.Between;
				case CfOperator.GreaterEqual:
					return FormatConditionOperator.GreaterEqual;
				case CfOperator.GreaterThan:
					return FormatConditionOperator.Greater;
				case CfOperator.LessEqual:
					return FormatConditionOperator.LessEqual;
				case CfOperator.LessThan:
					return FormatConditionOperator.Less;
				case CfOperator.NotBetween:
					return FormatConditionOperator.NotBetween;
				case CfOperator.NotEqual:
					return FormatConditionOperator.NotEqual;
			}
			return FormatConditionOperator.Equal;
		}

		/// <summary>
		/// Inverse of ToFormatConditionOperator: Equal and any unlisted value become
		/// CfOperator.Equal. Together the two methods round-trip all eight operators unchanged.
		/// </summary>
		public static CfOperator ToCfOperator(this FormatConditionOperator instance)
		{
			switch (instance)
			{
				case FormatConditionOperator.Between:
					return CfOperator.Between;
				case FormatConditionOperator.Greater:
					return CfOperator.GreaterThan;
				case FormatConditionOperator.GreaterEqual:
					return CfOperator.GreaterEqual;
				case FormatConditionOperator.Less:
					return CfOperator.LessThan;
				case FormatConditionOperator.LessEqual:
					return CfOperator.LessEqual;
				case FormatConditionOperator.NotBetween:
					return CfOperator.NotBetween;
				case FormatConditionOperator.NotEqual:
					return CfOperator.NotEqual;
			}
			return CfOperator.Equal;
		}

		#endregion //FormatConditionOperator

		#region FormatConditionTextOperator

		/// <summary>
		/// NotContains is the one renamed member, becoming DoesNotContain. Unlisted values fall
		/// back to Contains, the same default ToCfTextOperator uses.
		/// </summary>
		public static FormatConditionTextOperator ToFormatConditionTextOperator(this CfTextOperator instance)
		{
			switch (instance)
			{
				case CfTextOperator.BeginsWith:
					return FormatConditionTextOperator.BeginsWith;
				case CfTextOperator.EndsWith:
					return FormatConditionTextOperator.EndsWith;
				case CfTextOperator.Contains:
					return FormatConditionTextOperator.Contains;
				case CfTextOperator.NotContains:
					return FormatConditionTextOperator.DoesNotContain;
			}
			return FormatConditionTextOperator.Contains;
		}
		#endregion //FormatConditionTextOperator

		#region FormatConditionTimePeriod

		/// <summary>
		/// Lookup in two stages: the date operator in the template parameters wins. The CommonProps
		/// template is consulted only when those parameters are absent or hold an unlisted
		/// operator, and Today is returned if neither source gives a period. For example, with
		/// TemplateParams null and Template ThisWeek, the result is ThisWeek. CommonProps is
		/// dereferenced without a check.
		/// </summary>
		public static FormatConditionTimePeriod ToFormatConditionTimePeriod(
			this CfWrapper instance)
		{
			FormatConditionTimePeriod? period = null;

			// TemplateParams is optional on the record, so a null parent yields null date
			// parameters and moves straight on to the template check.
			CFExDateTemplateParams dateParams = instance.TemplateParams != null ? instance.TemplateParams.DateParams : null;

			if (dateParams != null)
			{
				switch (dateParams.DateOperator)
				{
					case CfDateOperator.Last7Days:
						period = FormatConditionTimePeriod.LastSevenDays; break;
					case CfDateOperator.LastMonth:
						period = FormatConditionTimePeriod.LastMonth; break;
					case CfDateOperator.LastWeek:
						period = FormatConditionTimePeriod.LastWeek; break;
					case CfDateOperator.NextMonth:
						period = FormatConditionTimePeriod.NextMonth; break;
					case CfDateOperator.NextWeek:
						period = FormatConditionTimePeriod.NextWeek; break;
					case CfDateOperator.ThisMonth:
						period = FormatConditionTimePeriod.ThisMonth; break;
					case CfDateOperator.ThisWeek:
						period = FormatConditionTimePeriod.ThisWeek; break;
					case CfDateOperator.Today:
						period = FormatConditionTimePeriod.Today; break;
					case CfDateOperator.Tomorrow:
						period = FormatConditionTimePeriod.Tomorrow; break;
					case CfDateOperator.Yesterday:
						period = FormatConditionTimePeriod.Yesterday; break;
				}
			}

			// Returning here keeps the date parameters ahead of the template whenever both are
			// present.
			if (period != null)
				return period.Value;

			if (instance.CommonProps.Template != null)
			{
				switch (instance.CommonProps.Template.Value)
				{
					case CfTemplate.Last7Days:
						period = FormatConditionTimePeriod.LastSevenDays; break;
					case CfTemplate.LastMonth:
						period = FormatConditionTimePeriod.LastMonth; break;
					case CfTemplate.LastWeek:
						period = FormatConditionTimePeriod.LastWeek; break;
					case CfTemplate.NextMonth:
						period = FormatConditionTimePeriod.NextMonth; break;
					case CfTemplate.NextWeek:
						period = FormatConditionTimePeriod.NextWeek; break;
					case CfTemplate.ThisMonth:
						period = FormatConditionTimePeriod.ThisMonth; break;
					case CfTemplate.ThisWeek:
						period = FormatConditionTimePeriod.ThisWeek; break;
					case CfTemplate.Today:
						period = FormatConditionTimePeriod.Today; break;
					case CfTemplate.Tomorrow:
						period = FormatConditionTimePeriod.Tomorrow; break;
					case CfTemplate.Yesterday:
						period = FormatConditionTimePeriod.Yesterday; break;
				}
			}

			// Neither source named a known period, so Today serves as the default, matching
			// ToCfDateOperator's fallback.
			if (period == null)
				return FormatConditionTimePeriod.Today;

			return period.Value;
		}
		#endregion //FormatConditionTimePeriod

		#region FormatConditionValueType

		/// <summary>
		/// Max and Min become HighestValue and LowestValue, and Number or any unlisted value gives
		/// Number. AutomaticMinimum and AutomaticMaximum are never produced, so after ToCfValueType
		/// writes them as Min and Max they load back as LowestValue and HighestValue.
		/// </summary>
		public static FormatConditionValueType ToFormatConditionValueType(this CfValueType instance)
		{
			switch (instance)
			{
				case CfValueType.Formula:
					return FormatConditionValueType.Formula;
				case CfValueType.Max:
					return FormatConditionValueType.HighestValue;
				case CfValueType.Min:
					return FormatConditionValueType.LowestValue;
				case CfValueType.Percent:
					return FormatConditionValueType.Percentage;
				case CfValueType.Percentile:
					return FormatConditionValueType.Percentile;
			}
			return FormatConditionValueType.Number;
		}
		#endregion //FormatConditionValueType

		#region FormatConditionIconSet

		/// <summary>
		/// The model enum is numbered one above the record's IconSet values: record value 0 becomes
		/// model value 1. ToIconSet subtracts the one again. The cast checks no range, so any
		/// integer passes through.
		/// </summary>
		public static FormatConditionIconSet ToFormatConditionIconSet(this CfIconSet instance)
		{
			return (FormatConditionIconSet)(int)(instance.IconSet + 1);
		}

		#endregion //FormatConditionIconSet

		#region ConditionValue

		/// <summary>
		/// Picks one of three branches by the converted value type. Formulas are parsed into a
		/// SingleTargetFormula. Lowest and highest carry no number, so only the type is set.
		/// Number, Percentage and Percentile copy the record's numeric Value along with the type.
		/// </summary>
		public static void InitializeFrom(this ConditionValue instance, CfVo value)
		{
			var vt = value.ValueType.ToFormatConditionValueType();
			if (vt == FormatConditionValueType.Formula)
			{
				SingleTargetFormula f = null;
				ConditionFactory_BIFF8.GetSingleTargetFormula(value.Formula, out f, true);
				instance.SetFormulaInternal(f, FormatConditionValueType.Formula);
			}
			else if (vt == FormatConditionValueType.LowestValue ||
				vt == FormatConditionValueType.HighestValue)
			{
				instance.SetValue(vt);
			}
			else
			{
				instance.SetValue(value.Value, vt);
			}
		}

		/// <summary>
		/// Save-side counterpart of InitializeFrom. The record type comes from ToCfValueType, and
		/// only the field that matches it is filled: Value for the numeric kinds and Formula for
		/// formulas. The min, max and automatic kinds leave both fields at their defaults.
		/// </summary>
		public static CfVo ToCfVo(this ConditionValue instance)
		{
			var retVal = new CfVo();
			retVal.ValueType = instance.ValueType.ToCfValueType();
			switch (instance.ValueType)
			{
				case FormatConditionValueType.Number:
				case FormatConditionValueType.Percentage:
				case FormatConditionValueType.Percentile:
					retVal.Value = instance.Value;
					break;
				case FormatConditionValueType.Formula:
					retVal.Formula = instance.Formula;
					break;
				case FormatConditionValueType.LowestValue:
				case FormatConditionValueType.HighestValue:
				case FormatConditionValueType.AutomaticMinimum:
				case FormatConditionValueType.AutomaticMaximum:
					//nothing to do
					break;
			}

			return retVal;
		}

		#endregion //ConditionValue

		#region ColorScaleCriterion

		/// <summary>
		/// The threshold is loaded through the ConditionValue overload on the criterion's
		/// InternalConditionValue, so it follows the same three-way value-type handling.
		/// </summary>
		public static void InitializeFrom(this ColorScaleCriterion instance, CfVo value, WorkbookColorInfo color)
		{
			InitializeFrom(instance.InternalConditionValue, value);

			//copy over our color
			instance.FormatColor = color;
		}
		#endregion //ColorScaleCriterion

		#region SetFormula (For Data Bar + ColorScale)

		/// <summary>
		/// Each of the three overloads forwards to one shared helper that takes
		/// ThresholdConditionBase, so every concrete threshold format gets its own extension method
		/// with the same behaviour.
		/// </summary>
		public static void SetFormula(this ColorScaleConditionalFormat condition, CfWrapper cf)
		{
			SetThresholdConditionBaseFormula(condition, cf);
		}

		public static void SetFormula(this DataBarConditionalFormat condition, CfWrapper cf)
		{
			SetThresholdConditionBaseFormula(condition, cf);
		}

		public static void SetFormula(this IconSetConditionalFormat condition, CfWrapper cf)
		{
			SetThresholdConditionBaseFormula(condition, cf);
		}

		/// <summary>
		/// A record without a formula leaves the condition untouched. The parsed formula is applied
		/// only when parsing produced one, so an existing formula is never overwritten with null.
		/// </summary>
		private static void SetThresholdConditionBaseFormula(ThresholdConditionBase condition, CfWrapper cf)
		{
			if (cf.Formula == null)
				return;

			SingleTargetFormula formula = null;

			ConditionFactory_BIFF8.GetSingleTargetFormula(cf.Formula, out formula, true);

			if (formula != null)
				condition.SetFormulaInternal(formula);
		}

		#endregion //SetFormula

		#region IconSetCriterionCollection

		/// <summary>
		/// Builds every criterion in a temporary array and hands them over in a single SetItems
		/// call. Each criterion takes its index and its icon from the owner's current icon set, so
		/// Owner.IconSet must already be set, and GetIcons must return at least as many icons as
		/// there are criteria. For example, three criteria use indexes 0 to 2 and icons[0] to
		/// icons[2].
		/// </summary>
		public static void InitializeFrom(this IconSetCriterionCollection instance, CfIconCriterion[] criteria)
		{
			var tempCriteria = new IconCriterion[criteria.Length];
			var iscf = instance.Owner;
			var icons = IconSetConditionalFormat.GetIcons(iscf.IconSet, false);

			for (int i = 0; i < criteria.Length; i++)
			{
				tempCriteria[i] = new IconCriterion(instance, i, iscf.IconSet, icons[i]);
				InitializeFrom(tempCriteria[i], criteria[i]);
			}

			instance.SetItems(tempCriteria);
		}

		/// <summary>
		/// An inclusive threshold becomes GreaterEqual, so a value equal to the threshold matches;
		/// an exclusive one becomes Greater. The threshold value itself is loaded through the
		/// ConditionValue overload.
		/// </summary>
		public static void InitializeFrom(this IconCriterion instance, CfIconCriterion criterion)
		{
			instance.Comparison = criterion.ThresholdInclusive ?
				ThresholdComparison.GreaterEqual :
				ThresholdComparison.Greater;

			InitializeFrom(instance.InternalConditionValue, criterion.Value);
		}
		#endregion //IconSetCriterionCollection

		#region FormatConditionType

		/// <summary>
		/// Only five model types have a record type of their own, and every other type, including
		/// unknown ones, is written as FormulaIs. The explicit list and the default branch give the
		/// same result.
		/// </summary>
		public static CfType ToCfType(this ConditionBase condition)
		{
			switch (condition.ConditionType)
			{
				case FormatConditionType.CellValue: return CfType.CellValueIs;
				case FormatConditionType.ColorScale: return CfType.ColorScale;
				case FormatConditionType.DataBar: return CfType.DataBar;
				case FormatConditionType.IconSets: return CfType.IconSet;
				case FormatConditionType.Rank: return CfType.FilterAKATopTen;
				case FormatConditionType.Average:
				case FormatConditionType.Blanks:
				case FormatConditionType.DuplicateValues:
				case FormatConditionType.Errors:
				case FormatConditionType.Expression:
				case FormatConditionType.NoBlanks:
				case FormatConditionType.NoErrors:
				case FormatConditionType.TextString:
				case FormatConditionType.TimePeriod:
				case FormatConditionType.UniqueValues:
					return CfType.FormulaIs;
				default:
					return CfType.FormulaIs;
			}
		}

		#endregion //FormatConditionType

		#region CfTemplate

		/// <summary>
		/// Chooses the finer-grained template to go with ToCfType. The result starts as CellValue,
		/// so any unlisted condition type, or an unlisted sub-value under Average or TimePeriod,
		/// keeps CellValue. Standard-deviation variants collapse into the plain above or below
		/// template. Time periods map onto the same ten date templates read by
		/// ToFormatConditionTimePeriod.
		/// </summary>
		public static CfTemplate ToCfTemplate(this ConditionBase condition)
		{
			CfTemplate cfTemplate = CfTemplate.CellValue;
			switch (condition.ConditionType)
			{
				case FormatConditionType.Average:
					// The as-cast result is dereferenced without a check, so a condition reporting
					// Average must be an AverageConditionalFormat.
					AverageConditionalFormat ac = condition as AverageConditionalFormat;
					switch (ac.AboveBelow)
					{
						case FormatConditionAboveBelow.AboveAverage:
						case FormatConditionAboveBelow.AboveStandardDeviation:
							cfTemplate = CfTemplate.AboveAverage; break;
						case FormatConditionAboveBelow.EqualAboveAverage:
							cfTemplate = CfTemplate.AboveOrEqualToAverage; break;
						case FormatConditionAboveBelow.BelowAverage:
						case FormatConditionAboveBelow.BelowStandardDeviation:
							cfTemplate = CfTemplate.BelowAverage; break;
						case FormatConditionAboveBelow.EqualBelowAverage:
							cfTemplate = CfTemplate.BelowOrEqualToAverage; break;
					}
					break;
				case FormatConditionType.Blanks:
					cfTemplate = CfTemplate.Blanks; break;
				case FormatConditionType.CellValue:
					cfTemplate = CfTemplate.CellValue; break;
				case FormatConditionType.ColorScale:
					cfTemplate = CfTemplate.ColorScale; break;
				case FormatConditionType.DataBar:
					cfTemplate = CfTemplate.DataBar; break;
				case FormatConditionType.DuplicateValues:
					cfTemplate = CfTemplate.Duplicate; break;
				case FormatConditionType.Errors:
					cfTemplate = CfTemplate.Errors; break;
				case FormatConditionType.Expression:
					cfTemplate = CfTemplate.Formula; break;
				case FormatConditionType.IconSets:
					cfTemplate = CfTemplate.IconSet; break;
				case FormatConditionType.NoBlanks:
					cfTemplate = CfTemplate.NoBlanks; break;
				case FormatConditionType.NoErrors:
					cfTemplate = CfTemplate.NoErrors; break;
				case FormatConditionType.Rank:
					cfTemplate = CfTemplate.FilterAKATopTen; break;
				case FormatConditionType.TextString:
					cfTemplate = CfTemplate.ContainsText; break;
				case FormatConditionType.TimePeriod:
					// As with Average, a condition reporting TimePeriod must be a
					// DateTimeConditionalFormat, because dtc is used without a null check.
					DateTimeConditionalFormat dtc = condition as DateTimeConditionalFormat;
					switch (dtc.DateOperator)
					{
						case FormatConditionTimePeriod.LastMonth:
							cfTemplate = CfTemplate.LastMonth; break;
						case FormatConditionTimePeriod.LastSevenDays:
							cfTemplate = CfTemplate.Last7Days; break;
						case FormatConditionTimePeriod.LastWeek:
							cfTemplate = CfTemplate.LastWeek; break;
						case FormatConditionTimePeriod.NextMonth:
							cfTemplate = CfTemplate.NextMonth; break;
						case FormatConditionTimePeriod.NextWeek:
							cfTemplate = CfTemplate.NextWeek; break;
						case FormatConditionTimePeriod.ThisMonth:
							cfTemplate = CfTemplate.ThisMonth; break;
						case FormatConditionTimePeriod.ThisWeek:
							cfTemplate = CfTemplate.ThisWeek; break;
						case FormatConditionTimePeriod.Today:
							cfTemplate = CfTemplate.Today; break;
						case FormatConditionTimePeriod.Tomorrow:
							cfTemplate = CfTemplate.Tomorrow; break;
						case FormatConditionTimePeriod.Yesterday:
							cfTemplate = CfTemplate.Yesterday; break;
					}
					break;
				case FormatConditionType.UniqueValues:
					cfTemplate = CfTemplate.Unique; break;
			}
			return cfTemplate;
		}

		#endregion //CfTemplate

		#region FormatConditionValueType

		/// <summary>
		/// The automatic kinds share Min and Max with LowestValue and HighestValue, so the record
		/// value type does not keep that distinction. Unlisted values fall back to Number.
		/// </summary>
		public static CfValueType ToCfValueType(this FormatConditionValueType instance)
		{
			switch (instance)
			{
				case FormatConditionValueType.HighestValue:
				case FormatConditionValueType.AutomaticMaximum:
					return CfValueType.Max;
				case FormatConditionValueType.LowestValue:
				case FormatConditionValueType.AutomaticMinimum:
					return CfValueType.Min;
				case FormatConditionValueType.Number:
					return CfValueType.Number;
				case FormatConditionValueType.Percentage:
					return CfValueType.Percent;
				case FormatConditionValueType.Percentile:
					return CfValueType.Percentile;
				case FormatConditionValueType.Formula:
					return CfValueType.Formula;
			}
			return CfValueType.Number;
		}

		#endregion //FormatConditionValueType

		#region FormatConditionAboveBelow

		/// <summary>
		/// Reports the direction of an average rule: every above variant gives true and every below
		/// variant gives false. A value outside both lists also returns false, from the initial
		/// value.
		/// </summary>
		public static bool IsTop(this FormatConditionAboveBelow aboveBelow)
		{

			var returnValue = false;
			switch (aboveBelow)
			{
				case FormatConditionAboveBelow.AboveAverage:
				case FormatConditionAboveBelow.AboveStandardDeviation:
				case FormatConditionAboveBelow.EqualAboveAverage:
					returnValue = true;
					break;
				case FormatConditionAboveBelow.BelowAverage:
				case FormatConditionAboveBelow.BelowStandardDeviation:
				case FormatConditionAboveBelow.EqualBelowAverage:
					returnValue = false;
					break;
			}
			return returnValue;

		}

		#endregion //FormatConditionAboveBelow

		#region FormatConditionTextOperator

		/// <summary>
		/// Inverse of ToFormatConditionTextOperator, so all four operators round-trip.
		/// DoesNotContain becomes NotContains, and anything else becomes Contains.
		/// </summary>
		public static CfTextOperator ToCfTextOperator(this FormatConditionTextOperator instance)
		{
			switch (instance)
			{
				case FormatConditionTextOperator.BeginsWith:
					return CfTextOperator.BeginsWith;
				case FormatConditionTextOperator.EndsWith:
					return CfTextOperator.EndsWith;
				case FormatConditionTextOperator.Contains:
					return CfTextOperator.Contains;
				case FormatConditionTextOperator.DoesNotContain:
					return CfTextOperator.NotContains;
			}
			return CfTextOperator.Contains;
		}

		#endregion //FormatConditionTextOperator

		#region FormatConditionTimePeriod

		/// <summary>
		/// Inverse of the date-operator mapping in ToFormatConditionTimePeriod, covering the same
		/// ten periods. Unlisted values give Today, the same default used on load.
		/// </summary>
		public static CfDateOperator ToCfDateOperator(this FormatConditionTimePeriod instance)
		{
			switch (instance)
			{
				case FormatConditionTimePeriod.Today:
					return CfDateOperator.Today;
				case FormatConditionTimePeriod.Tomorrow:
					return CfDateOperator.Tomorrow;
				case FormatConditionTimePeriod.Yesterday:
					return CfDateOperator.Yesterday;
				case FormatConditionTimePeriod.LastMonth:
					return CfDateOperator.LastMonth;
				case FormatConditionTimePeriod.LastSevenDays:
					return CfDateOperator.Last7Days;
				case FormatConditionTimePeriod.LastWeek:
					return CfDateOperator.LastWeek;
				case FormatConditionTimePeriod.NextMonth:
					return CfDateOperator.NextMonth;
				case FormatConditionTimePeriod.NextWeek:
					return CfDateOperator.NextWeek;
				case FormatConditionTimePeriod.ThisMonth:
					return CfDateOperator.ThisMonth;
				case FormatConditionTimePeriod.ThisWeek:
					return CfDateOperator.ThisWeek;
			}
			return CfDateOperator.Today;
		}

		#endregion //FormtConditionTimePeriod

		#region FormatConditionIconSet

		/// <summary>
		/// Subtracts the offset that ToFormatConditionIconSet adds, so model value 1 becomes record
		/// value 0. If the result is not a defined IconSet member, the method falls back to
		/// _3TrafficLights1. For example, model value 0 would give -1 and take that fallback.
		/// </summary>
		public static IconSet ToIconSet(this FormatConditionIconSet instance)
		{
			IconSet iconSet = (IconSet)((int)instance - 1);
			if (!Enum.IsDefined(typeof(IconSet), iconSet))
			{
				iconSet = IconSet._3TrafficLights1;
			}
			return iconSet;
		}

		#endregion //FormatConditionIconSet
	} 
}
