/*
 * Unary plus token shown as "+", kept as two singletons for the value and array token classes;
 * like unary minus, it is right associative with precedence 3.
 */
using System;
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
#region UplusOperator


internal class UplusOperator : UnaryOperatorToken
{
    public static readonly UplusOperator Instance = new UplusOperator(TokenClass.Value);
    public static readonly UplusOperator InstanceArrayClass = new UplusOperator(TokenClass.Array);

    #region Constructor

    private UplusOperator(TokenClass tokenClass)
        : base(tokenClass)
    {
    }

    #endregion // Constructor

    #region Properties

    public override Token Token
    {
        get { return Token.Uplus; }
    }

    /// <summary>
    /// Setting the token class does nothing, so no caller can change either shared instance.
    /// </summary>
    public override TokenClass TokenClass
    {
        set { }
    }

    public override bool IsRightAssociative
    {
        // With right associativity, stacked prefixes such as +-A1 apply from the right, as +(-A1).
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
        return "+";
    }

    #endregion // Methods
}

#endregion // UplusOperator

}
