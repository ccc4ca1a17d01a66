/*
 * Unary negation token shown as "-", kept as two singletons for the value and array token classes;
 * it is right associative with precedence 3, the same as unary plus.
 */
using System;
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
#region UminusOperator


internal class UminusOperator : UnaryOperatorToken
{
    public static readonly UminusOperator Instance = new UminusOperator(TokenClass.Value);
    public static readonly UminusOperator InstanceArrayClass = new UminusOperator(TokenClass.Array);

    #region Constructor

    private UminusOperator(TokenClass tokenClass)
        : base(tokenClass)
    {
    }

    #endregion // Constructor

    #region Properties

    public override Token Token
    {
        get { return Token.Uminus; }
    }

    /// <summary>
    /// Assignments are ignored, so a shared instance never changes its token class.
    /// </summary>
    public override TokenClass TokenClass
    {
        set { }
    }

    public override bool IsRightAssociative
    {
        // Right associativity lets repeated prefixes such as --A1 group as -(-A1).
        get { return true; }
    }

    public override int Precedence
    {
        get { return 3; }
    }

    #endregion // Properties

    #region Methods

    public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
    {
        return "-";
    }

    #endregion // Methods
}

#endregion // UminusOperator

}
