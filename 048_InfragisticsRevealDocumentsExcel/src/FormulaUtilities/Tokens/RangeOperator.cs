/*
 * The colon range operator in formulas: a binary operator of reference class with precedence 0.
 * Its constructor is private, so code shares the single Instance.
 */
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    internal class RangeOperator : BinaryOperatorToken
    {
        private RangeOperator () : base(TokenClass.Reference) { }

        public override bool IsReferenceOperator { get { return true; } }

        public override int Precedence { get { return 0; } }

        public override Token Token { get { return Token.Range; } }

        public override string ToString(FormulaContext context, Serialization.GetFormulaStringInfo getFormulaStringInfo)
        {
            return ":";
        }

        public static readonly RangeOperator Instance = new RangeOperator();
    }
}
