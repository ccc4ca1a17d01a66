/*
 * Binary subtraction token rendered as "-", shared as two singletons, one for the value token
 * class and one for the array token class.
 */
using System;
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
	#region SubOperator

internal class SubOperator : BinaryOperatorToken
{
    public static readonly SubOperator Instance = new SubOperator(TokenClass.Value);
    public static readonly SubOperator InstanceArrayClass = new SubOperator(TokenClass.Array);

    #region Constructor

    private SubOperator(TokenClass tokenClass)
        : base(tokenClass)
    {
    }

    #endregion // Constructor

    #region Properties

    public override Token Token
    {
        get { return Token.Sub; }
    }

    /// <summary>
    /// The setter ignores assignments, so each singleton keeps the token class it was built with
    /// and no caller can change shared state.
    /// </summary>
    public override TokenClass TokenClass
    {
        set { }
    }

    public override int Precedence
    {
        get { return 6; }
    }

    #endregion // Properties

    #region Methods

    public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
    {
        return "-";
    }

    #endregion // Methods
}

	#endregion // SubOperator

}
