namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System;
    using System.Diagnostics;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the MemFunc token.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'tMemFunc' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class MemFuncOperator : MemOperatorBase
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="tokenClass"></param>
        public MemFuncOperator(TokenClass tokenClass)
            : base( tokenClass )
        {
        }

        /// <summary>
        /// Accepts a visitor without an argument or return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        public override void Accept(FormulaTokenVisitor visitor)
        {
            // This overload passes the token to the visitor's MemFunc-specific method.
            visitor.VisitMemFuncOperator(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitMemFuncOperator(this);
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
            return visitor.VisitMemFuncOperator(this, argument);
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // The token type follows TokenClass in the same way as for the other Mem tokens.
            get
            {
                switch (this.TokenClass)
                {
                    case TokenClass.Reference:
                        return Token.MemFuncR;

                    case TokenClass.Value:
                        return Token.MemFuncV;

                    case TokenClass.Array:
                        return Token.MemFuncA;

                    default:
                        // An unexpected class only asserts in debug builds and falls back to
                        // MemFuncV.
                        Debug.Assert(false);
                        return Token.MemFuncV;
                }
            }
        }
    }
}
