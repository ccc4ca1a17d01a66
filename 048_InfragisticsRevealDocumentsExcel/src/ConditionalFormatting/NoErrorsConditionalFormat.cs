/*
 * Condition that matches every cell whose value is not an ErrorValue. It holds no state of its
 * own, so creating and copying an instance rely on the base class.
 */
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using CalcFunctionType = Infragistics.Reveal.Documents.Excel.CalcEngine.UltraCalcFunctionType;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.ConditionalFormatting
{
    /// <summary>
    /// Used to specify criteria for what cells do not contain error values for the purposes of applying a conditional formatting style to them.
    /// </summary>   
    public sealed class NoErrorsConditionalFormat : ConditionalFormatBase
    {               
        /// <summary>
        /// Used by CreateInstance, which builds an instance without regions.
        /// </summary>
        private NoErrorsConditionalFormat()           
        {
        }

        internal NoErrorsConditionalFormat( IList<WorksheetRegion> regions )
            : base(regions, FormatConditionType.NoErrors)
        {
        }

        internal override bool TestsNumbers
        {
            get
            {
                return false;
            }
        }
        
        internal override ConditionBase CreateInstance()
        {
            return new NoErrorsConditionalFormat();
        }

        internal override void InitializeFrom( ConditionBase source, bool keepSourceFormatting )
        {
            base.InitializeFrom( source, keepSourceFormatting );
        }

        internal override ConditionMatchResult MeetsCriteria( object cellValue, int rowIndex, int columnIndex, RefBase cellRef )
        {
            // Only error values fail, so a null value from an empty cell is not an ErrorValue and
            // counts as a match.
            if (cellValue is ErrorValue)
                return ConditionMatchResult.NoMatch;

            return ConditionMatchResult.Match;
        }

    }
}
