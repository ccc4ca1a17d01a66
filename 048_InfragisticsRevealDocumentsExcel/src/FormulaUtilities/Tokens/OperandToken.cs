namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the base class for tokens that can be evaluated to a value.
    /// </summary>
    internal abstract class OperandToken : FormulaToken
    {
        /// <summary>
        /// Returns the result of evaluating the operand.
        /// </summary>
        /// <param name="context">The context to use for resolving references and evaluating functions.</param>
        /// <returns></returns>
        public abstract object GetCalcValue(FormulaContext context);

        /// <summary>
        /// Every operand token must supply GetCalcValue. Operands such as MissArgToken may return
        /// null from it.
        /// </summary>
        public OperandToken( TokenClass tokenClass ) : base( tokenClass ) { }
    }
}
