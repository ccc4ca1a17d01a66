/*
 * Converts BIFF8 conditional-format records into the workbook's conditional format objects: a
 * CondFmtWrapper supplies the cell regions and a CfWrapper supplies one rule. A caller first calls
 * GetFormatConditionType to pick the kind of condition, taking it from the rule's template when
 * possible, then from its CF type, then defaulting to CellValue, and passes that kind to Create.
 * Create hands off to one private builder per kind. Each builder constructs the condition over the
 * record's regions with placeholder defaults, copies priority and StopIfTrue through SetBaseProps,
 * and then adds either a cell format through SetCellFormat or, for data bars, color scales and
 * icon sets, formulas and visual parameters.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal.Documents.Excel;
using XlsDoc = Infragistics.Reveal.Documents.Excel;
using Ctxt = Infragistics.Reveal.Documents.Excel.ConditionalFormatting;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8
{
    /// <summary>
    /// Stateless helper; every method works only on its arguments, so calls for different records
    /// do not affect one another.
    /// </summary>
    internal static class ConditionFactory_BIFF8
    {
        //Reference for info exporting and importing conditional formatting
        //https://msdn.microsoft.com/en-us/library/office/microsoft.office.interop.excel.formatcondition.modifyappliestoscope.aspx
        //https://msdn.microsoft.com/en-us/library/office/microsoft.office.interop.excel.formatconditiontype.aspx
        public static Ctxt.FormatConditionType GetFormatConditionType(CfType cfType, CfTemplate? cfTemplate)
        {
            // Starts as null so the fallback below can tell when a template was present but
            // matched none of the cases listed here.
            Ctxt.FormatConditionType? condType = null;
            // The template is optional in the record; when it is absent the switch is skipped and
            // the CF type alone decides the kind.
            if (cfTemplate != null)
            {
                switch (cfTemplate.Value)
                {
                    case CfTemplate.AboveAverage:
                    case CfTemplate.BelowAverage:
                    case CfTemplate.AboveOrEqualToAverage:
                    case CfTemplate.BelowOrEqualToAverage:
                        // All four average templates collapse into a single kind;
                        // CreateAverageConditionalFormat later recovers the direction from the
                        // template and the standard deviation.
                        condType = Ctxt.FormatConditionType.Average;
                        break;

                    case CfTemplate.Blanks:
                        condType = Ctxt.FormatConditionType.Blanks;
                        break;

                    case CfTemplate.CellValue:
                        condType = Ctxt.FormatConditionType.CellValue;
                        break;

                    case CfTemplate.ColorScale:
                        condType = Ctxt.FormatConditionType.ColorScale;
                        break;

                    case CfTemplate.ContainsText:
                        condType = Ctxt.FormatConditionType.TextString;
                        break;

                    case CfTemplate.DataBar:
                        condType = Ctxt.FormatConditionType.DataBar;
                        break;

                    case CfTemplate.Duplicate:
                        condType = Ctxt.FormatConditionType.DuplicateValues;
                        break;

                    case CfTemplate.Errors:
                        condType = Ctxt.FormatConditionType.Errors;
                        break;

                    // A top/bottom filter template becomes a Rank condition, built by
                    // CreateRankConditionalFormat.
                    case CfTemplate.FilterAKATopTen:
                        condType = Ctxt.FormatConditionType.Rank;
                        break;

                    case CfTemplate.Formula:
                        condType = Ctxt.FormatConditionType.Expression;
                        break;

                    case CfTemplate.IconSet:
                        condType = Ctxt.FormatConditionType.IconSets;
                        break;

                    case CfTemplate.Today:
                    case CfTemplate.Tomorrow:
                    case CfTemplate.Yesterday:
                    case CfTemplate.Last7Days:
                    case CfTemplate.LastMonth:
                    case CfTemplate.NextMonth:
                    case CfTemplate.ThisWeek:
                    case CfTemplate.NextWeek:
                    case CfTemplate.LastWeek:
                    case CfTemplate.ThisMonth:
                        // Ten date templates share one kind; the specific period is read back from
                        // the rule by ToFormatConditionTimePeriod in
                        // CreateDateTimeOperatorConditionalFormat.
                        condType = Ctxt.FormatConditionType.TimePeriod;
                        break;

                    case CfTemplate.NoBlanks:
                        condType = Ctxt.FormatConditionType.NoBlanks;
                        break;

                    case CfTemplate.NoErrors:
                        condType = Ctxt.FormatConditionType.NoErrors;
                        break;

                    case CfTemplate.Unique:
                        condType = Ctxt.FormatConditionType.UniqueValues;
                        break;
                }
            }

            // Covers both a missing template and a template with no case above, such as any
            // CfTemplate value not listed, by falling back to the CF type mapping.
            if (cfTemplate == null || condType == null)
            {
                condType = cfType.ToFormatConditionType();
            }

            // Ensures a kind is always returned: if neither the template nor the CF type maps to a
            // kind, the rule is treated as a CellValue operator rule.
            return condType == null ? Ctxt.FormatConditionType.CellValue : condType.Value;
        }

        public static Ctxt.ConditionBase Create(Ctxt.FormatConditionType conditionType, CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            // Stays null for any kind without a case below, so callers of Create must be ready for
            // a null result.
            Ctxt.ConditionBase condition = null;

            switch (conditionType)
            {
                case Ctxt.FormatConditionType.Average:
                    condition = CreateAverageConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.Blanks:
                    condition = CreateBlanksConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.CellValue:
                    condition = CreateOperatorConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.ColorScale:
                    condition = CreateColorScaleConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.DataBar:
                    condition = CreateDataBarConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.DuplicateValues:
                    condition = CreateDuplicateConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.Errors:
                    condition = CreateErrorsConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.Expression:
                    condition = CreateFormulaConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.IconSets:
                    condition = CreateIconSetConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.NoBlanks:
                    condition = CreateNoBlanksConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.NoErrors:
                    condition = CreateNoErrorsConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.Rank:
                    condition = CreateRankConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.TextString:
                    condition = CreateTextOperatorConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.TimePeriod:
                    condition = CreateDateTimeOperatorConditionalFormat(condFmt, cf, ws);
                    break;
                case Ctxt.FormatConditionType.UniqueValues:
                    condition = CreateUniqueConditionalFormat(condFmt, cf, ws);
                    break;
            }

            return condition;
        }

        private static Ctxt.AverageConditionalFormat CreateAverageConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            // AboveAverage is only a placeholder that holds when the rule carries no average
            // parameters.
            var condition = new Ctxt.AverageConditionalFormat(condFmt.Regions, Ctxt.FormatConditionAboveBelow.AboveAverage);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);

            // TemplateParams is optional; without it the condition keeps the placeholder direction
            // and its default standard deviation.
            var avg = cf.TemplateParams != null ? cf.TemplateParams.AverageParams : null;
            if (avg != null)
            {
                // A standard deviation above zero is passed along with the template so the
                // extension can choose the matching AboveBelow value.
                var hasStdDev = avg.NumericStandardDeviation > 0;
                // When the record has no template, the rule is read as AboveAverage.
                var template = cf.CommonProps.Template.HasValue ? cf.CommonProps.Template.Value : CfTemplate.AboveAverage;
                condition.AboveBelow = template.ToFormatConditionAboveBelow(hasStdDev);
                condition.NumericStandardDeviation = (avg == null) ? 0 : avg.NumericStandardDeviation;
            }

            return condition;
        }

        private static Ctxt.RankConditionalFormat CreateRankConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            // Top 10 is the placeholder used when neither rank source is present.
            var condition = new Ctxt.RankConditionalFormat(condFmt.Regions, Ctxt.FormatConditionTopBottom.Top, 10);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);

            // This conditional format supports legacy Excel 2003 XLS file format.
            var filter = cf.TemplateParams != null ? cf.TemplateParams.RankParams : cf.Rank != null ? cf.Rank : null;
            // When TemplateParams exists, its RankParams is used even if it is null; cf.Rank is
            // read only when TemplateParams itself is null.
            if (filter != null)
            {
                // A false Top flag means Bottom; Percent and Rank are copied as stored, for
                // example Top=false, Percent=true, Rank=5 gives bottom 5 percent.
                condition.TopBottom = filter.Top ? Ctxt.FormatConditionTopBottom.Top : Ctxt.FormatConditionTopBottom.Bottom;
                condition.IsPercent = filter.Percent;
                condition.Rank = filter.Rank;
            }

            return condition;
        }

        private static Ctxt.OperatorConditionalFormat CreateOperatorConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            // Equal is replaced at once by the operator stored in the record.
            var condition = new Ctxt.OperatorConditionalFormat(condFmt.Regions, Ctxt.FormatConditionOperator.Equal);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);
            condition.Operator = cf.Operator.ToFormatConditionOperator();

            // Formulas that are null or not single-target come back as null, and the corresponding
            // operand then keeps the value given by the constructor.
            SingleTargetFormula formula1 = null, formula2 = null;
            ConditionFactory_BIFF8.GetSingleTargetFormula(cf.Formula1, out formula1);
            ConditionFactory_BIFF8.GetSingleTargetFormula(cf.Formula2, out formula2);

            if (formula1 != null)
                condition.Operand1Internal = formula1;

            if (formula2 != null)
                condition.Operand2Internal = formula2;

            return condition;
        }

        private static Ctxt.FormulaConditionalFormat CreateFormulaConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            // Created with no formula; the formula is attached below only when Formula1 is a
            // single-target formula.
            var condition = new Ctxt.FormulaConditionalFormat(condFmt.Regions, null, null);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);

            SingleTargetFormula singleTargetFormula = null;
            ConditionFactory_BIFF8.GetSingleTargetFormula(cf.Formula1, out singleTargetFormula);
            if (singleTargetFormula != null)
                condition.FormulaInternal = singleTargetFormula;

            return condition;
        }

        private static Ctxt.TextOperatorConditionalFormat CreateTextOperatorConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            // Contains is the operator used when the rule has no text parameters.
            var condition = new Ctxt.TextOperatorConditionalFormat(condFmt.Regions, null, Ctxt.FormatConditionTextOperator.Contains);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);

            // When a text rule is read without text parameters, the operator stays Contains.
            var text = cf.TemplateParams != null ? cf.TemplateParams.TextParams : null;
            if (text != null)
                condition.TextOperator = text.TextOperator.ToFormatConditionTextOperator();

            // Text stays null when Formula1 is not a NamedReferenceFormula or contains no string
            // token, and null is then assigned to the condition.
            string txt = null;
            var formula1 = cf.Formula1 as NamedReferenceFormula; // formula1 holds the text
            if (formula1 != null)
            {
                // The first string token in postfix order supplies the text; any later string
                // tokens are ignored.
                foreach (var t in formula1.PostfixTokenList)
                {
                    var strToken = t as Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens.StrToken;
                    if (strToken != null)
                    {
                        txt = strToken.Value;
                        break;
                    }
                }
            }
            condition.Text = txt;

            return condition;
        }

        private static Ctxt.DateTimeConditionalFormat CreateDateTimeOperatorConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            // Today is a placeholder; the real period is read from the rule on the next line.
            var condition = new Ctxt.DateTimeConditionalFormat(condFmt.Regions, Ctxt.FormatConditionTimePeriod.Today);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);
            // The period comes from the rule itself rather than from the template switch in
            // GetFormatConditionType.
            condition.DateOperator = cf.ToFormatConditionTimePeriod();

            return condition;
        }

        private static Ctxt.DataBarConditionalFormat CreateDataBarConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            // No cell format is applied to data bars; the bar's appearance comes from the DataBar
            // block read below.
            var condition = new Ctxt.DataBarConditionalFormat(condFmt.Regions);
            SetBaseProps(condition, cf);
            // Gradient fill is set here and is not changed by anything read from the record below.
            condition.BarFillType = Ctxt.DataBarFillType.Gradient;
            condition.Direction = Ctxt.DataBarDirection.LeftToRight;

            // The Excel COM interop API doesn't provide Formula1 and Formula2, however, the Excel UI does provide them.
            Extensions_BIFF8.SetFormula(condition, cf);

            // Without a DataBar block the bar keeps default points, a gradient fill and
            // left-to-right direction.
            var db = cf.DataBar;
            if (db != null)
            {
                condition.BarColor = db.FillColor;

                condition.MinPoint.InitializeFrom(db.MinPoint);
                condition.MaxPoint.InitializeFrom(db.MaxPoint);

                // Direction is read again from the record, overwriting the left-to-right default
                // set above.
                condition.Direction = db.RightToLeft ? Ctxt.DataBarDirection.RightToLeft : Ctxt.DataBarDirection.LeftToRight;
                condition.FillPercentMin = db.PercentMin;
                condition.FillPercentMax = db.PercentMax;
                // The record stores whether to show only the bar, so ShowValue is its inverse.
                condition.ShowValue = !db.ShowBarOnly;
            }

            return condition;
        }

        private static Ctxt.ColorScaleConditionalFormat CreateColorScaleConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            var cs = cf.ColorScale;
            // The color count picks the type: exactly 3 gives ThreeColor and any other count gives
            // TwoColor; a missing scale or color list counts as 2.
            var clrCount = cs != null && cs.Colors != null ? cs.Colors.Length : 2; // 3 vs 2 colored scale
            var csType = clrCount == 3 ? Ctxt.ColorScaleType.ThreeColor : Ctxt.ColorScaleType.TwoColor;
            var condition = new Ctxt.ColorScaleConditionalFormat(condFmt.Regions, csType);

            SetBaseProps(condition, cf);
            Extensions_BIFF8.SetFormula(condition, cf);

            // Set regions colors and thresholds
            if (cs != null && cs.Colors != null)
            {
                // Values and Colors are read at the same indexes: index 0 is always the minimum;
                // in a two-color scale index 1 is the maximum, and in a three-color scale index 1
                // is the midpoint and index 2 the maximum.
                condition.MinimumThreshold.InitializeFrom(cs.Values[0], cs.Colors[0]);
                switch (csType)
                {
                    case Ctxt.ColorScaleType.TwoColor:
                        condition.MaximumThreshold.InitializeFrom(cs.Values[1], cs.Colors[1]);
                        break;
                    case Ctxt.ColorScaleType.ThreeColor:
                        condition.MidpointThreshold.InitializeFrom(cs.Values[1], cs.Colors[1]);
                        condition.MaximumThreshold.InitializeFrom(cs.Values[2], cs.Colors[2]);
                        break;
                }
            }

            return condition;
        }

        private static Ctxt.IconSetConditionalFormat CreateIconSetConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            // Three traffic lights is a placeholder kept only when the record has no IconSet
            // block.
            var condition = new Ctxt.IconSetConditionalFormat(condFmt.Regions, FormatConditionIconSet.IconSet3TrafficLights1);
            SetBaseProps(condition, cf);
            Extensions_BIFF8.SetFormula(condition, cf);

            var icons = cf.IconSet;
            if (icons != null)
            {
                // This specifies the icon set used for a custom icon conditional format.
                condition.IconSet = icons.ToFormatConditionIconSet();

                // Criteria from the record fill the condition's existing IconCriteria collection
                // instead of replacing it.
                condition.IconCriteria.InitializeFrom(icons.Criteria);

                // The record flags are copied as is, except ShowIconOnly, which is inverted into
                // ShowValue.
                condition.IsReverseOrder = icons.Reverse;
                condition.ShowValue = !icons.ShowIconOnly;
            }

            return condition;
        }

        private static Ctxt.BlanksConditionalFormat CreateBlanksConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            // The blanks, no-blanks, errors, no-errors, unique and duplicate builders differ only
            // in the type they create; the type itself fixes the test, so only base properties and
            // the cell format are set.
            var condition = new Ctxt.BlanksConditionalFormat(condFmt.Regions);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);

            return condition;
        }

        private static Ctxt.NoBlanksConditionalFormat CreateNoBlanksConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            var condition = new Ctxt.NoBlanksConditionalFormat(condFmt.Regions);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);

            return condition;
        }

        private static Ctxt.ErrorsConditionalFormat CreateErrorsConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            var condition = new Ctxt.ErrorsConditionalFormat(condFmt.Regions);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);

            return condition;
        }

        private static Ctxt.NoErrorsConditionalFormat CreateNoErrorsConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            var condition = new Ctxt.NoErrorsConditionalFormat(condFmt.Regions);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);

            return condition;
        }

        private static Ctxt.UniqueConditionalFormat CreateUniqueConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            var condition = new Ctxt.UniqueConditionalFormat(condFmt.Regions);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);

            return condition;
        }

        private static Ctxt.DuplicateConditionalFormat CreateDuplicateConditionalFormat(CondFmtWrapper condFmt, CfWrapper cf, XlsDoc.Worksheet ws)
        {
            var condition = new Ctxt.DuplicateConditionalFormat(condFmt.Regions);
            SetBaseProps(condition, cf);
            SetCellFormat(condition, cf);

            return condition;
        }

        private static void SetBaseProps(Ctxt.ConditionBase condition, CfWrapper cf)
        {
            // Priority and StopIfTrue come from the common properties. A plain CF record may have
            // none; both then keep their defaults, and the load manager orders it by its own
            // priority.
            if (cf.CommonProps == null)
                return;

            // Priority and StopIfTrue are copied only from the common properties; any ordering
            // beyond this is handled elsewhere.
            condition.Priority = cf.CommonProps.Priority;
            condition.StopIfTrue = cf.CommonProps.StopIfTrue;
        }

        private static void SetCellFormat(Ctxt.ConditionalFormatBase condition, CfWrapper cf)
        {
            // The format in NonCf12 wins over Dxf; with neither present, null is assigned, so any
            // format the condition held before is cleared.
            condition.CellFormatData = (cf.NonCf12 != null && cf.NonCf12.Format != null) ? cf.NonCf12.Format : (cf.Dxf != null) ? cf.Dxf : null;
        }

        /// <summary>
        /// Returns null for a null formula or for a formula of any other type, leaving it to the
        /// caller to keep its default.
        /// </summary>
        internal static void GetSingleTargetFormula(Formula formula, out SingleTargetFormula singleTargetFormula, bool assert = true)
        {
            singleTargetFormula = null;
            if (formula == null)
                return;

            // The as cast yields null for formulas that are not single-target, rather than
            // throwing.
            singleTargetFormula = formula as SingleTargetFormula;
        }
    }
}
