namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System.Windows;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the starting parenthesis for an explicit precedence sub-expression.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'tParen' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class OpenParenOperator : OperatorToken
    {
        /// <summary>
        /// The singleton instance for the token.
        /// </summary>
        public static readonly OpenParenOperator Instance = new OpenParenOperator();

        /// <summary>
        /// Constructor.
        /// </summary>
        OpenParenOperator()
            : base( TokenClass.Control )
        {
        }

        /// <summary>
        /// Accepts a visitor without an argument or return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        public override void Accept(FormulaTokenVisitor visitor)
        {
            // The opening parenthesis goes to DefaultVisit, while the closing ParenToken has its
            // own visit method.
            visitor.DefaultVisit(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.DefaultVisit(this);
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
            return visitor.DefaultVisit(this, argument);
        }

        /// <summary>
        /// Gets the precedence of token.
        /// </summary>
        public override int Precedence
        {
            // int.MaxValue ranks below every real operator, which run from 1 to 8, so no pending
            // operator is ever resolved against an open parenthesis before it is closed.
            get { return int.MaxValue; }
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // This token type is distinct from Token.Paren, which is used by the closing
            // ParenToken.
            get { return Token.OpenParen; }
        }

        /// <summary>
        /// Sets the token class.
        /// </summary>
        public override TokenClass TokenClass
        {
            // The setter is a no-op because there is only one shared instance.
            set { /*Ignore this since OpenParenOperator is stateless.*/ }
        }

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // Only the opening half is produced here. The closing ")" comes from ParenToken.
            return "(";
        }
    }
}
