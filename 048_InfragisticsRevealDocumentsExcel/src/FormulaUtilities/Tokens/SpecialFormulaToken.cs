/*
 * Abstract base for special formula tokens, which count as cell references only when a subclass
 * overrides IsCellReference.
 */
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    internal abstract class SpecialFormulaToken : FormulaToken
    {
        public SpecialFormulaToken(TokenClass tokenClass) : base(tokenClass) { }

        public virtual bool IsCellReference { get { return false; } } // VIRTUAL
    }
}
