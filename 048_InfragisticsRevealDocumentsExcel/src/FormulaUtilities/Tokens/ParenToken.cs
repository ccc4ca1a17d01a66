namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System.Windows;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the closing parenthesis for an explicit precedence sub-expression.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'tParen' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class ParenToken : FormulaToken
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public ParenToken()
            : base(TokenClass.Control)
        {
        }

        /// <summary>
        /// Accepts a visitor without an argument or return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        public override void Accept(FormulaTokenVisitor visitor)
        {
            // Unlike OpenParenOperator, the closing parenthesis has its own visit method.
            visitor.VisitParenToken(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            // The return-value overload also uses VisitParenToken.
            return visitor.VisitParenToken(this);
        }

        /// <summary>
        /// Accepts a visitor with both an argument and a return value.
        /// </summary>
        /// <typeparam name="TArgument">The argument type.</typeparam>
        /// <typeparam name="TResult">The return value type.</typeparam>
        /// <param name="visitor">The visitor to accept.</param>
        /// <param name="argument">The argument.</param>
        /// <returns></returns>
        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            // The argument is passed through to the visitor unchanged.
            return visitor.VisitParenToken(this, argument);
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // Token.Paren marks the closing parenthesis. The opening one reports Token.OpenParen.
            get { return Token.Paren; }
        }

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // A new instance is created each time rather than shared, but every instance always
            // renders as ")".
            return ")";
        }
    }
}
