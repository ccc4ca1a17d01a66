/*
 * Turns conditional-format rules into Excel formula text, one overload per rule kind. The
 * threshold overload renders an existing Formula object through the formula string generator, in
 * Excel 2007 format with A1 references. The other overloads fill fixed templates with the address
 * of the rule's upper-left cell. Each overload returns null when there is nothing to work from, or
 * when the rule's type, operator or period has no template. None of the results begins with an
 * equals sign.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.Common
{
    using Infragistics.Reveal.Documents.Excel;
    using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using System.Runtime.CompilerServices;

    internal static class ConditionalFormattingUtils
    {
        /// <summary>
        /// Renders the condition's Formula against the cell that owns it, so the generator resolves
        /// references from that row and column. A condition with no formula yields null.
        /// </summary>
        public static string GetFormula(ThresholdConditionBase condition)
        {
            Formula formula = condition.Formula;
            if (formula == null)
            {
                return null;
            }
            WorksheetCellAddress address = formula.OwningCellAddress;
            FormulaContext formulaContext = new FormulaContext(condition.Worksheet, address.RowIndex, address.ColumnIndex, WorkbookFormat.Excel2007, formula, null, CellReferenceMode.A1);
            // RemoveEqualsSign strips the leading equals sign, giving the same bare form that the
            // template overloads return.
            return FormulaConditionalFormat.RemoveEqualsSign(FormulaStringGenerator.Initialize(formulaContext).Evaluate().Result);
        }

        public static string GetFormula(ConditionalFormatBase condition)
        {
            string formula;
            // Every template refers only to the range's upper-left cell. An empty address returns
            // null before any template is chosen.
            string cellAddress = condition.GetUpperLeftCell().ToString(true, true, WorkbookFormat.Excel2007, CellReferenceMode.A1);
            if (string.IsNullOrEmpty(cellAddress))
            {
                return null;
            }
            string regions = null;
            switch (condition.ConditionType)
            {
                // TRIM makes a cell that holds only spaces count as blank. For an address B2 this
                // case gives LEN(TRIM(B2))=0.
                case FormatConditionType.Blanks:
                    return $"LEN(TRIM({cellAddress}))=0";

                case FormatConditionType.NoBlanks:
                    return $"LEN(TRIM({cellAddress}))>0";

                case FormatConditionType.Errors:
                    return $"ISERROR({cellAddress})";

                case FormatConditionType.NoErrors:
                    return $"NOT(ISERROR({cellAddress}))";

                case FormatConditionType.UniqueValues:
                case FormatConditionType.DuplicateValues:
                {
                    // Only this case needs all of the rule's regions, because COUNTIF counts how
                    // often the anchor cell's value occurs across the whole formatted area.
                    regions = ConditionBase.RegionsToStringHelper(condition.Worksheet, condition.Regions, CellReferenceMode.A1, false, false, null);
                    // A duplicate occurs more than once and a unique value exactly once. With
                    // regions B2:B10 and cell B2, the duplicate case yields AND(COUNTIF(B2:B10,
                    // B2)>1,NOT(ISBLANK(B2))). The ISBLANK test keeps empty cells from matching.
                    string comparison = (condition.ConditionType == FormatConditionType.DuplicateValues) ? ">" : "=";
                    return string.Format("AND(COUNTIF({0}, {1}){2}1,NOT(ISBLANK({1})))", regions, cellAddress, comparison);
                }
                case FormatConditionType.Average:
                    // This is the only case that falls through to the shared return, and it
                    // applies no comparison to the average.
                    formula = string.Format("AVERAGE({0})", cellAddress);
                    break;

                // Any other condition type has no template and yields null.
                default:
                    return null;
            }
            return formula;
        }

        public static string GetFormula(TextOperatorConditionalFormat condition)
        {
            string cellAddress = condition.GetUpperLeftCell().ToString(true, true, WorkbookFormat.Excel2007, CellReferenceMode.A1);
            if (string.IsNullOrEmpty(cellAddress))
            {
                return null;
            }
            // A null Text is treated as empty. Each double quote is doubled so the text can sit
            // inside an Excel string literal, so a"b becomes a""b.
            string text = ((condition.Text != null) ? condition.Text : string.Empty).Replace("\"", "\"\"");
            switch (condition.TextOperator)
            {
                case FormatConditionTextOperator.Contains:
                    // SEARCH ignores case and returns an error when the text is absent. Contains
                    // therefore wraps ISERROR in NOT, and DoesNotContain uses ISERROR alone.
                    return string.Format("NOT(ISERROR(SEARCH(\"{0}\",{1})))", text, cellAddress);

                case FormatConditionTextOperator.DoesNotContain:
                    return string.Format("ISERROR(SEARCH(\"{0}\",{1}))", text, cellAddress);

                case FormatConditionTextOperator.BeginsWith:
                    // Compares the cell's first LEN(text) characters with the text. For the text
                    // ab and cell B2 this gives LEFT(B2,LEN("ab"))="ab". EndsWith does the same
                    // with RIGHT.
                    return string.Format("LEFT({1},LEN(\"{0}\"))=\"{0}\"", text, cellAddress);

                case FormatConditionTextOperator.EndsWith:
                    return string.Format("RIGHT({1},LEN(\"{0}\"))=\"{0}\"", text, cellAddress);
            }
            return null;
        }

        public static string GetFormula(DateTimeConditionalFormat condition)
        {
            string cellAddress = condition.GetUpperLeftCell().ToString(true, true, WorkbookFormat.Excel2007, CellReferenceMode.A1);
            if (string.IsNullOrEmpty(cellAddress))
            {
                return null;
            }
            // FLOOR(x,1) and ROUNDDOWN(x,0) drop the time of day from the date serial, so only
            // whole days are compared with TODAY().
            switch (condition.DateOperator)
            {
                case FormatConditionTimePeriod.Yesterday:
                    return $"FLOOR({cellAddress},1)=TODAY()-1";

                case FormatConditionTimePeriod.Today:
                    return $"FLOOR({cellAddress},1)=TODAY()";

                case FormatConditionTimePeriod.Tomorrow:
                    return $"FLOOR({cellAddress},1)=TODAY()+1";

                case FormatConditionTimePeriod.LastMonth:
                    // EDATE shifts today by one month. MONTH and YEAR must both match, so the same
                    // month in another year does not count.
                    return $"AND(MONTH({cellAddress})=MONTH(EDATE(TODAY(),0-1)),YEAR({cellAddress})=YEAR(EDATE(TODAY(),0-1)))";

                case FormatConditionTimePeriod.NextMonth:
                    return $"AND(MONTH({cellAddress})=MONTH(EDATE(TODAY(),0+1)),YEAR({cellAddress})=YEAR(EDATE(TODAY(),0+1)))";

                case FormatConditionTimePeriod.ThisMonth:
                    return $"AND(MONTH({cellAddress})=MONTH(TODAY()),YEAR({cellAddress})=YEAR(TODAY()))";

                case FormatConditionTimePeriod.LastSevenDays:
                    // Covers today and the six days before it: the gap from the cell's day to
                    // today must be 0 through 6.
                    return $"AND(TODAY()-FLOOR({cellAddress},1)<=6,FLOOR({cellAddress},1)<=TODAY())";

                case FormatConditionTimePeriod.LastWeek:
                    // WEEKDAY here uses its default numbering, with Sunday as 1. On a Wednesday
                    // (4) the gap back must be 4 through 10 days, which is the previous Sunday
                    // through Saturday.
                    return $"AND(TODAY()-ROUNDDOWN({cellAddress},0)>=(WEEKDAY(TODAY())),TODAY()-ROUNDDOWN({cellAddress},0)<(WEEKDAY(TODAY())+7))";

                case FormatConditionTimePeriod.NextWeek:
                    // On a Wednesday (4) the day must be more than 3 and fewer than 11 days ahead,
                    // which is next Sunday through the Saturday after it.
                    return $"AND(ROUNDDOWN({cellAddress},0)-TODAY()>(7-WEEKDAY(TODAY())),ROUNDDOWN({cellAddress},0)-TODAY()<(15-WEEKDAY(TODAY())))";

                case FormatConditionTimePeriod.ThisWeek:
                    // On a Wednesday (4) the day may be at most 3 days back and at most 3 days
                    // ahead, spanning this week's Sunday through Saturday.
                    return $"AND(TODAY()-ROUNDDOWN({cellAddress},0)<=WEEKDAY(TODAY())-1,ROUNDDOWN({cellAddress},0)-TODAY()<=7-WEEKDAY(TODAY()))";
            }
            // A period without a case above yields null.
            return null;
        }
    }
}
