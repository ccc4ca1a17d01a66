/*
 * Condition that matches a cell unless its value is null or a string that is empty or only
 * whitespace. It holds no state of its own, so creating and copying an instance rely on the base
 * class.
 */
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.ConditionalFormatting
{
    /// <summary>
    /// Used to specify criteria for what cells do not contain blank values for the purposes of applying a conditional formatting style to them.
    /// </summary>   
    public sealed class NoBlanksConditionalFormat : ConditionalFormatBase
    {        
        /// <summary>
        /// Used by CreateInstance, which builds an instance without regions.
        /// </summary>
        private NoBlanksConditionalFormat()            
        {
        }

        internal NoBlanksConditionalFormat( IList<WorksheetRegion> regions )
            : base(regions, FormatConditionType.NoBlanks)
        {
        }

        /// <summary>
        /// Returns false because the test looks at blankness, not at numeric values.
        /// </summary>
        internal override bool TestsNumbers
        {
            get
            {
                return false;
            }
        }

        internal override ConditionBase CreateInstance()
        {
            return new NoBlanksConditionalFormat();
        }

        internal override void InitializeFrom( ConditionBase source, bool keepSourceFormatting )
        {
            base.InitializeFrom( source, keepSourceFormatting );
        }

        internal override ConditionMatchResult MeetsCriteria( object cellValue, int rowIndex, int columnIndex, RefBase cellRef )
        {
            if (cellValue == null)
                return ConditionMatchResult.NoMatch;

            string strCellValue = cellValue as string;
            // Text such as "   " counts as blank, while values that aren't strings, such as 0 or
            // false, count as not blank and match.
            if (strCellValue != null && string.IsNullOrWhiteSpace(strCellValue))
                return ConditionMatchResult.NoMatch;

            return ConditionMatchResult.Match;
        }
    }
}
