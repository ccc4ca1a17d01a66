namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System;
    using System.Diagnostics;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the MemNoMem token.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'tMemNoMem' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// <para class="note">
    /// <b>Note:</b> The attributes of this token are not defined.
    /// </para>
    /// </remarks>
    internal class MemNoMemOperator : MemOperatorBase
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="tokenClass"></param>
        public MemNoMemOperator(TokenClass tokenClass)
            : base(tokenClass)
        {
        }

        /// <summary>
        /// Accepts a visitor without an argument or return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        public override void Accept(FormulaTokenVisitor visitor)
        {
            // This overload passes the token to the visitor's MemNoMem-specific method.
            visitor.VisitMemNoMemOperator(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitMemNoMemOperator(this);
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
            return visitor.VisitMemNoMemOperator(this, argument);
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // The token type follows TokenClass, so a reclassified token reports its new variant.
            get
            {
                switch (this.TokenClass)
                {
                    case TokenClass.Reference:
                        return Token.MemNoMemR;

                    case TokenClass.Value:
                        return Token.MemNoMemV;

                    case TokenClass.Array:
                        return Token.MemNoMemA;

                    default:
                        // Classes other than reference, value and array assert in debug builds and
                        // report MemNoMemV.
                        Debug.Assert(false);
                        return Token.MemNoMemV;
                }
            }
        }
    }
}
