namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents a special token that separates rows of a <see cref="MatrixToken"/>.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'Array Data Storage" in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class MatrixRowSeparatorToken : SpecialFormulaToken
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public MatrixRowSeparatorToken()
            : base( TokenClass.Control )
        {
        }

        /// <summary>
        /// Accepts a visitor without an argument or return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        public override void Accept(FormulaTokenVisitor visitor)
        {
            // The token falls through to DefaultVisit because the visitor has no dedicated method
            // for a row separator.
            visitor.DefaultVisit(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            // Visitors with a return value also receive this token through DefaultVisit.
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
            // The argument is passed through to DefaultVisit unchanged.
            return visitor.DefaultVisit(this, argument);
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // The reported type is Token.DoubleCloseBrace, not a name matching the class, so code
            // that switches on Token must use that value to find row separators.
            get { return Token.DoubleCloseBrace; }
        }

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // A semicolon separates rows inside an array constant. For example, {1,2;3,4} has two
            // rows.
            return ";";
        }
    }
}
