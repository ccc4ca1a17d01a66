namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System;
    using System.Diagnostics;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the MemErr token.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'tMemErr' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class MemErrOperator : MemOperatorBase
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="tokenClass"></param>
        public MemErrOperator(TokenClass tokenClass)
            : base( tokenClass )
        {
        }

        /// <summary>
        /// Accepts a visitor without an argument or return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        public override void Accept(FormulaTokenVisitor visitor)
        {
            // This overload passes the token to the visitor's MemErr-specific method.
            visitor.VisitMemErrOperator(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitMemErrOperator(this);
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
            return visitor.VisitMemErrOperator(this, argument);
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // There is one token type per token class: reference, value and array.
            get
            {
                switch (this.TokenClass)
                {
                    case TokenClass.Reference:
                        return Token.MemErrR;

                    case TokenClass.Value:
                        return Token.MemErrV;

                    case TokenClass.Array:
                        return Token.MemErrA;

                    default:
                        // Any unexpected class only asserts in debug builds and is reported as the
                        // value variant.
                        Debug.Assert(false);
                        return Token.MemErrV;
                }
            }
        }
    }
}
