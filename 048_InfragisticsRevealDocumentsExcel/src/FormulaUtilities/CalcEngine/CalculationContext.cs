/*
 * Carries per-evaluation state that travels with a reference or value during formula calculation:
 * the token class the consuming parameter expects, the number stack being evaluated, and whether
 * the value feeds a calculation. GetFormulaOwner reads the owning reference from that stack.
 */
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine
{
    internal struct CalculationContext
    {
        public TokenClass ExpectedTokenClass;
        public ExcelCalcNumberStack NumberStack;

        /// <summary>
        /// Starts false in the constructor; RefBase.GetValue only registers dynamic references when
        /// this is set.
        /// </summary>
        public bool WillUseValueInCalculations;

        public CalculationContext(ExcelCalcNumberStack numberStack, TokenClass expectedParameterClass)
        {
            this.ExpectedTokenClass = expectedParameterClass;
            this.NumberStack = numberStack;
            this.WillUseValueInCalculations = false;
        }

        /// <summary>
        /// Returns null when no number stack is attached, so callers must handle a missing owner.
        /// </summary>
        public static IExcelCalcReference GetFormulaOwner(ref CalculationContext calculationContext)
        {
            return calculationContext.NumberStack == null ? null : calculationContext.NumberStack.FormulaOwner;
        }
    }
}
