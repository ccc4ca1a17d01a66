/*
 * Turns conditional-formatting rules read from an XLSX worksheet into condition objects. Create
 * switches on the rule's resolved condition type and hands off to one builder per type. Each
 * builder constructs the condition over the rule's regions and copies the shared settings through
 * SetBaseProps; highlight-style builders also attach a differential cell format through
 * SetCellFormat. Formula text goes through ParseCfFormula, which needs the condition's regions to
 * already exist because it resolves the formula against them. The color-scale, icon-set and
 * data-bar builders skip the cell format and instead read thresholds, icons or bar settings, with
 * icon sets and data bars preferring x14 extension data.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;
	using Infragistics.Documents.Excel;
	using Infragistics.Shared;

	internal static class ConditionFactory_XLSX
	{
		/// <summary>
		/// Returns null when the type matches no case, and also when the color-scale builder
		/// rejects the rule, so callers must be ready for a null condition.
		/// </summary>
		public static ConditionBase Create(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			ConditionBase condition = null;
			switch (rule.Resolved.ConditionType)
			{

				case FormatConditionType.Average:
					condition = ConditionFactory_XLSX.CreateAverageConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.Blanks:
					condition = ConditionFactory_XLSX.CreateBlanksConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.CellValue:
					condition = ConditionFactory_XLSX.CreateOperatorConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.DuplicateValues:
					condition = ConditionFactory_XLSX.CreateDuplicateConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.Errors:
					condition = ConditionFactory_XLSX.CreateErrorsConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.Expression:
					condition = ConditionFactory_XLSX.CreateFormulaConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.NoBlanks:
					condition = ConditionFactory_XLSX.CreateNoBlanksConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.NoErrors:
					condition = ConditionFactory_XLSX.CreateNoErrorsConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.Rank:
					condition = ConditionFactory_XLSX.CreateRankConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.TextString:
					condition = ConditionFactory_XLSX.CreateTextOperatorConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.TimePeriod:
					condition = ConditionFactory_XLSX.CreateDateTimeConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.UniqueValues:
					condition = ConditionFactory_XLSX.CreateUniqueConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.ColorScale:
					condition = ConditionFactory_XLSX.CreateColorScaleConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.IconSets:
					condition = ConditionFactory_XLSX.CreateIconSetConditionalFormat(cfi, rule);
					break;

				case FormatConditionType.DataBar:
					condition = ConditionFactory_XLSX.CreateDatabarConditionalFormat(cfi, rule);
					break;

				default:
					break;
			}

			return condition;
		}

		private static OperatorConditionalFormat CreateOperatorConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			// The operator comes from the resolved rule, while the operands are filled in only
			// after base properties and cell format are set.
			var condition = new OperatorConditionalFormat(rule.Regions, rule.Resolved.Operator.Value);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);

			// The first formula becomes Operand1 and the second, when present, becomes Operand2.
			// For example, formulas ["5", "10"] give operands parsed from "5" and "10", while a
			// single formula leaves formula2 null and Operand2 unset. An empty entry is skipped
			// and leaves its operand unset.
			if (rule.Formulas.Count > 0)
			{
				var formula1 = rule.Formulas[0];
				var formula2 = rule.Formulas.Count > 1 ? rule.Formulas[1] : null;

				if (string.IsNullOrEmpty(formula1) == false)
				{
					condition.Operand1Internal = ConditionFactory_XLSX.ParseCfFormula(formula1, cfi, condition);
				}

				if (string.IsNullOrEmpty(formula2) == false)
				{
					condition.Operand2Internal = ConditionFactory_XLSX.ParseCfFormula(formula2, cfi, condition);
				}
			}

			return condition;
		}

		private static FormulaConditionalFormat CreateFormulaConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			var condition = new FormulaConditionalFormat(rule.Regions);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);
			// Only the first formula is used; with none, FormulaInternal stays unassigned.
			string formula = (rule.Formulas.Count > 0) ? rule.Formulas[0] : null;

			if (string.IsNullOrEmpty(formula) == false)
			{
				condition.FormulaInternal = ConditionFactory_XLSX.ParseCfFormula(formula, cfi, condition);
			}

			return condition;
		}

		private static RankConditionalFormat CreateRankConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			// Top 10 is only a constructor default: Rank replaces the 10 when the rule carries
			// one, and the Bottom flag below replaces Top.
			var condition = new RankConditionalFormat(rule.Regions, FormatConditionTopBottom.Top, 10);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);

			if (rule.Rank.HasValue)
			{
				condition.Rank = (int)rule.Rank.Value;
			}

			condition.TopBottom = rule.Bottom ? FormatConditionTopBottom.Bottom : FormatConditionTopBottom.Top;
			condition.IsPercent = rule.Percent;
			return condition;
		}

		private static AverageConditionalFormat CreateAverageConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			var condition = new AverageConditionalFormat(rule.Regions, FormatConditionAboveBelow.AboveAverage);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);
			// EqualAverage is tested before StdDev, so a rule carrying both maps to an "equal"
			// variant. For example, AboveAverage=false with StdDev=2 and no EqualAverage gives
			// BelowStandardDeviation.
			FormatConditionAboveBelow fc = FormatConditionAboveBelow.AboveAverage;

			if (rule.AboveAverage)
			{
				if (rule.EqualAverage)
				{
					fc = FormatConditionAboveBelow.EqualAboveAverage;
				}
				else if(rule.StdDev.HasValue)
				{
					fc = FormatConditionAboveBelow.AboveStandardDeviation;
				}
				else
				{
					fc = FormatConditionAboveBelow.AboveAverage;
				}				
			}
			else
			{
				if (rule.EqualAverage)
				{
					fc = FormatConditionAboveBelow.EqualBelowAverage;
				}
				else if (rule.StdDev.HasValue)
				{
					fc = FormatConditionAboveBelow.BelowStandardDeviation;
				}
				else
				{
					fc = FormatConditionAboveBelow.BelowAverage;
				}
			}

			condition.AboveBelow = fc;

			// The deviation is copied whenever present, even when the mapping above picked an
			// "equal" variant.
			if (rule.StdDev.HasValue)
			{
				condition.NumericStandardDeviation = rule.StdDev.Value;
			}

			return condition;
		}

		private static UniqueConditionalFormat CreateUniqueConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			// Unique, duplicate, blanks, no-blanks, errors and no-errors conditions need nothing
			// beyond base properties and the cell format, so their builders all share this shape.
			var condition = new UniqueConditionalFormat(rule.Regions);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);
			return condition;
		}

		private static DuplicateConditionalFormat CreateDuplicateConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			var condition = new DuplicateConditionalFormat(rule.Regions);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);
			return condition;
		}

		private static BlanksConditionalFormat CreateBlanksConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			var condition = new BlanksConditionalFormat(rule.Regions);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);
			return condition;
		}

		private static NoBlanksConditionalFormat CreateNoBlanksConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			var condition = new NoBlanksConditionalFormat(rule.Regions);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);
			return condition;
		}

		private static ErrorsConditionalFormat CreateErrorsConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			var condition = new ErrorsConditionalFormat(rule.Regions);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);
			return condition;
		}

		private static NoErrorsConditionalFormat CreateNoErrorsConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			var condition = new NoErrorsConditionalFormat(rule.Regions);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);
			return condition;
		}

		private static TextOperatorConditionalFormat CreateTextOperatorConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			// The null text and Contains passed here are placeholders that are overwritten below.
			var condition = new TextOperatorConditionalFormat(rule.Regions, null, FormatConditionTextOperator.Contains);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);
			condition.Text = rule.Text;
			// A missing text operator falls back to BeginsWith, not to the Contains given to the
			// constructor. The cast maps enum values by their underlying number.
			condition.TextOperator = rule.Resolved.TextOperator.HasValue ? (FormatConditionTextOperator)rule.Resolved.TextOperator.Value : FormatConditionTextOperator.BeginsWith;
			return condition;
		}

		private static DateTimeConditionalFormat CreateDateTimeConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			// Today is replaced at once by the rule's converted time period.
			var condition = new DateTimeConditionalFormat(rule.Regions, FormatConditionTimePeriod.Today);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);
			ConditionFactory_XLSX.SetCellFormat(cfi, rule, condition);
			condition.DateOperator = EnumConverter.ToFormatConditionTimePeriod(rule.TimePeriod);
			return condition;
		}

		private static ColorScaleConditionalFormat CreateColorScaleConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			// When the values and colors fail the parity check, the builder returns null, and
			// Create passes that null on.
			if(CfRuleInfo.AssertColorValueParity(rule) == false)
			{
				return null;
			}

			// Exactly three colors selects a three-color scale. Any other count that passed the
			// check is treated as two-color, which reads indexes 0 and 1 only.
			ColorScaleType colorScaleType = rule.Colors.Count == 3 ? ColorScaleType.ThreeColor : ColorScaleType.TwoColor;

			var condition = new ColorScaleConditionalFormat(rule.Regions, colorScaleType);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);

			var formula = (rule.Formulas.Count > 0) ? rule.Formulas[0] : null;

			if (string.IsNullOrEmpty(formula) == false)
			{
				condition.FormulaInternal = ConditionFactory_XLSX.ParseCfFormula(formula, cfi, condition);
			}
			
			System.Tuple<CfvoWrapper, ColorInfo> minInfo = null;
			System.Tuple<CfvoWrapper, ColorInfo> medInfo = null;
			System.Tuple<CfvoWrapper, ColorInfo> maxInfo = null;
			var ws = cfi.Worksheet;
			var wb = ws.Workbook;

			switch (colorScaleType)
			{
				case ColorScaleType.TwoColor:

					// Values and colors are paired by index: entry 0 is the minimum and the last
					// entry used is the maximum.
					minInfo = new System.Tuple<CfvoWrapper, ColorInfo>(rule.Values[0], rule.Colors[0]);
					maxInfo = new System.Tuple<CfvoWrapper, ColorInfo>(rule.Values[1], rule.Colors[1]);

					// Each threshold's value is initialized against the worksheet, and its color
					// is converted using the load context in cfi.
					condition.MinimumThreshold.InternalConditionValue.InitializeFromWrapper(minInfo.Item1, ws);
					condition.MinimumThreshold.FormatColor = minInfo.Item2.ToWorkbookColorInfo(cfi);
					condition.MaximumThreshold.InternalConditionValue.InitializeFromWrapper(maxInfo.Item1, ws);
					condition.MaximumThreshold.FormatColor = maxInfo.Item2.ToWorkbookColorInfo(cfi);

					break;
				case ColorScaleType.ThreeColor:

					// In the three-color case, index 1 is the midpoint and index 2 is the maximum.
					minInfo = new System.Tuple<CfvoWrapper, ColorInfo>(rule.Values[0], rule.Colors[0]);
					medInfo = new System.Tuple<CfvoWrapper, ColorInfo>(rule.Values[1], rule.Colors[1]);
					maxInfo = new System.Tuple<CfvoWrapper, ColorInfo>(rule.Values[2], rule.Colors[2]);

					condition.MinimumThreshold.InternalConditionValue.InitializeFromWrapper(minInfo.Item1, ws);
					condition.MinimumThreshold.FormatColor = minInfo.Item2.ToWorkbookColorInfo(cfi);
					condition.MidpointThreshold.InternalConditionValue.InitializeFromWrapper(medInfo.Item1, ws);
					condition.MidpointThreshold.FormatColor = medInfo.Item2.ToWorkbookColorInfo(cfi);
					condition.MaximumThreshold.InternalConditionValue.InitializeFromWrapper(maxInfo.Item1, ws);
					condition.MaximumThreshold.FormatColor = maxInfo.Item2.ToWorkbookColorInfo(cfi);

					break;
					
				default:
					break;
			}

			return condition;
		}

		private static IconSetConditionalFormat CreateIconSetConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{
			// The icon-set settings are resolved from the rule once. Type, Percentile, Reverse and
			// ShowValue are read through .Value below, so all of them must be resolved by then.
			IconSetWrapper iconSet = IconSetWrapper.Resolve(rule);
			FormatConditionIconSet iconSetType = iconSet.Type.Value.ToFormatConditionIconSet();
			var condition = new IconSetConditionalFormat(rule.Regions, iconSetType);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);

			// A formula on the linked x14 rule wins over the rule's own formula.
			string formula = ConditionFactory_XLSX.ResolveFormula(rule);

			if (string.IsNullOrEmpty(formula) == false)
			{
				condition.FormulaInternal = ConditionFactory_XLSX.ParseCfFormula(formula, cfi, condition);
			}

			condition.IsPercentile = iconSet.Percentile.Value;
			condition.IsReverseOrder = iconSet.Reverse.Value;
			condition.ShowValue = iconSet.ShowValue.Value;
			// The icon criteria are filled in last, after the flags above are set on the
			// condition.
			iconSet.ResolveIconCriteriaCollection(rule, condition);
			return condition;
		}

		private static DataBarConditionalFormat CreateDatabarConditionalFormat(ConditionalFormatInfo cfi, CfRuleInfo rule)
		{

			var condition = new DataBarConditionalFormat(rule.Regions);
			ConditionFactory_XLSX.SetBaseProps(cfi, rule, condition);

			string formula = ConditionFactory_XLSX.ResolveFormula(rule);

			if (string.IsNullOrEmpty(formula) == false)
			{
				condition.FormulaInternal = ConditionFactory_XLSX.ParseCfFormula(formula, cfi, condition);
			}

			// Uses the linked x14 rule if there is one; otherwise uses the rule itself if it is an
			// x14 rule; otherwise null. That null later marks the bar as legacy-only.
			CfRuleInfo x14rule = rule.X14Rule != null ? rule.X14Rule : rule.IsX14 ? rule : null;
			// The x14 values are used only when there are exactly two of them; otherwise the
			// rule's own values supply the minimum (index 0) and maximum (index 1).
			List<CfvoWrapper> values = x14rule != null && x14rule.Values.Count == 2 ? x14rule.Values : rule.Values;

			condition.MinPoint.InitializeFromWrapper(values[0], cfi.Worksheet);
			condition.MaxPoint.InitializeFromWrapper(values[1], cfi.Worksheet);

			DatabarWrapper databar = DatabarWrapper.Resolve(rule);
			// Each color is assigned only when the resolved bar has one, so an absent color leaves
			// the condition's default in place.
			if(databar.FillColor != null)
			{
				condition.BarColor = databar.FillColor.ToWorkbookColorInfo(cfi);
			}

			if (databar.BorderColor != null)
			{
				condition.BarBorderColor = databar.BorderColor.ToWorkbookColorInfo(cfi);
			}

			if (databar.NegativeBorderColor != null)
			{
				condition.NegativeBarFormat.BarBorderColor = databar.NegativeBorderColor.ToWorkbookColorInfo(cfi);
			}

			if (databar.NegativeFillColor != null)
			{
				condition.NegativeBarFormat.BarColor = databar.NegativeFillColor.ToWorkbookColorInfo(cfi);
			}

			if(databar.AxisColor != null)
			{
				condition.AxisColor = databar.AxisColor.ToWorkbookColorInfo(cfi);
			}

			// The gradient flag decides the fill type, and the two "same as positive" flags decide
			// how negative bars take their fill and border colors.
			condition.BarFillType = EnumConverter.ToDataBarFillType(databar.HasGradient.Value);
			condition.NegativeBarFormat.BarColorType = databar.NegativeBarColorSameAsPositive.Value ? DataBarNegativeBarColorType.SameAsPositive : DataBarNegativeBarColorType.Color;
			condition.NegativeBarFormat.BarBorderColorType = databar.NegativeBarBorderColorSameAsPositive.Value ? DataBarNegativeBarColorType.SameAsPositive : DataBarNegativeBarColorType.Color;
			condition.Direction = EnumConverter.ToDataBarDirection(databar.Direction.Value);
			condition.AxisPosition = EnumConverter.ToDataBarAxisPosition(databar.AxisPosition.Value);
			// MinLength and MaxLength become whole-number fill percentages for the shortest and
			// longest bar.
			condition.FillPercentMin = (int)databar.MinLength.Value;
			condition.FillPercentMax = (int)databar.MaxLength.Value;
			condition.ShowValue = databar.ShowValue.Value;
			condition.ShowBorder = databar.HasBorder.Value;

			// Without x14 data, the axis is forced to None and negative bars reuse the positive
			// color. This block must stay after the assignments above, because it overrides them.
			if (x14rule == null)
			{
				condition.AxisPosition = DataBarAxisPosition.None;
				condition.NegativeBarFormat.BarColorType = DataBarNegativeBarColorType.SameAsPositive;
			}

			return condition;
		}

		private static void SetBaseProps(ConditionalFormatInfo cfi, CfRuleInfo rule, ConditionBase condition)
		{
			// The pivot flag comes from the enclosing formatting block, while priority and
			// stop-if-true come from the rule's resolved values.
			condition.IsPivotTable = cfi.IsPivotTable;
			condition.Priority = rule.PriorityResolved;
			condition.StopIfTrue = rule.StopIfTrueResolved;
		}

		/// <summary>
		/// Used by both X14 and non-x14 CFs
		/// </summary>
		private static void SetCellFormat(ConditionalFormatInfo cfi, CfRuleInfo rule, ConditionalFormatBase condition)
		{
			// DxfId indexes the load manager's differential formats, so those formats must be
			// loaded before conditions are built. Without a DxfId the condition has no cell
			// format.
			condition.CellFormatData = rule.DxfId.HasValue ? cfi.LoadManager.Dxfs[(int)rule.DxfId.Value] : null;
		}
		#region ParseCfFormula

		public static SingleTargetFormula ParseCfFormula(string formula, ConditionalFormatInfo cfi, ConditionBase condition)
		{
			// The formula string is preprocessed in place, because it is passed by ref, before
			// parsing.
			WorkbookLoadManagerExcel2007.PreprocessLoadedFormula(ref formula);
			// The workbook is taken from the first region's worksheet, so the condition must have
			// at least one region.
			var firstRegion = condition.Regions[0];
			// The upper-left cell's row and column are passed as the formula's origin, so relative
			// A1 references are read from that cell. For example, a formula on region B2:C3 is
			// anchored at B2.
			var upperLeftCell = condition.GetUpperLeftCell();
			var list = cfi.LoadManager.OrderedExternalReferences;
			// The ordered external-reference list lets references to other workbooks resolve by
			// their index in the loaded file.
			return ConditionBase.ParseSingleTargetFormula(formula, firstRegion.Worksheet.Workbook, CellReferenceMode.A1, (FormulaType)7, upperLeftCell.RowIndex, upperLeftCell.ColumnIndex, list);
		}

		#endregion //ParseCfFormula

		#region PrependEqualsSign

		public static string PrependEqualsSign(string formula)
		{
			// Delegates to the formula condition's own helper so both share one rule for adding
			// the leading equals sign.
			return FormulaConditionalFormat.PrependEqualsSign(formula);
		}

		#endregion //PrependEqualsSign

		#region Resolve Rule Helper Methods

		private static string ResolveFormula(CfRuleInfo rule)
		{
			// The x14 rule's first formula is preferred whenever it has any formula. Otherwise the
			// rule's own first formula is used, and with neither, null is returned, which callers
			// treat as "no formula".
			if (rule.X14Rule != null && rule.X14Rule.Formulas.Count > 0)
			{
				return rule.X14Rule.Formulas[0];
			}
			else if (rule.Formulas.Count > 0)
			{
				return rule.Formulas[0];
			}

			return null;
		}
		
		#endregion //Resolve Rule Helper Methods

	}
}
