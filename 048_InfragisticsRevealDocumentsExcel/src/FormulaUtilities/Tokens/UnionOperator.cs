/*
 * Reference operator that joins ranges into one reference, held as a single instance in the
 * reference token class.
 */
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
internal class UnionOperator : BinaryOperatorToken
{
    public static readonly UnionOperator Instance = new UnionOperator();

    #region Constructor

    private UnionOperator()
        : base(TokenClass.Reference)
    {
    }

    #endregion // Constructor

    #region Properties

    public override Token Token
    {
        get { return Token.Union; }
    }

    public override int Precedence
    {
        get { return 2; }
    }

    public override bool IsReferenceOperator
    {
        get { return true; }
    }

    #endregion // Properties

    #region Methods

    public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
    {
        // The symbol is not fixed: FormulaParser picks it from the context culture's decimal
        // separator, so the same union can print differently across cultures.
        return FormulaParser.GetUnionOperatorResolved( context.Culture.NumberFormat.NumberDecimalSeparator ).ToString();
    }

    #endregion // Methods
}

}
