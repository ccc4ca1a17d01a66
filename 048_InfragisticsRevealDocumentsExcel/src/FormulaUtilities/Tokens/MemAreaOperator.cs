namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System;
    using System.Diagnostics;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the MemArea token.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'tMemArea' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class MemAreaOperator : MemOperatorBase
    {
        #region Member Variables

        /// <summary>
        /// This stays null until the Ranges property is set. IsEquivalentTo dereferences it without
        /// a check, so it must be assigned before any comparison.
        /// </summary>
        private CellAddressRange[] ranges;

        #endregion  // Member Variables

        #region Constructor

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="tokenClass"></param>
        public MemAreaOperator(TokenClass tokenClass)
            : base( tokenClass )
        {
        }

        #endregion  // Constructor

        #region Accept Overrides

        /// <summary>
        /// Accepts a visitor without an argument or return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        public override void Accept(FormulaTokenVisitor visitor)
        {
            // Each Accept overload sends the token to the MemArea-specific visit method, not to
            // DefaultVisit.
            visitor.VisitMemAreaOperator(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitMemAreaOperator(this);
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
            return visitor.VisitMemAreaOperator(this, argument);
        }

        #endregion  // Accept Overrides

        #region IsEquivalentTo

        /// <summary>
        /// <para class="body">
        /// Returns an indication of if this token is equivalent to the specified token,
        /// logically or functionally, but not necessarily equal to the specified token.
        /// </para>
        /// </summary>
        /// <param name="sourceContext">The context associated with the formula that contains this token.</param>
        /// <param name="comparisonToken">The token to compare against this token.</param>
        /// <param name="comparisonContext">The context associated with the formula that contains the <see cref="comparisonToken"/>.</param>
        /// <returns></returns>
        /// <remarks>
        /// For additional information please refer to the topic "Logical Equivalence Between Tokens".
        /// </remarks>
        public override bool IsEquivalentTo(FormulaContext sourceContext, FormulaToken comparisonToken, FormulaContext comparisonContext)
        {
            // The base check runs first and compares the token type and SizeOfRefSubExpression.
            // The cast below relies on it having already rejected other types.
            if (!base.IsEquivalentTo(sourceContext, comparisonToken, comparisonContext))
                return false;

            MemAreaOperator other = (MemAreaOperator)comparisonToken;

            // Arrays of different length are never equivalent. Both arrays must be non-null, or an
            // exception is thrown here.
            if (this.ranges.Length != other.ranges.Length)
                return false;

            // The comparison is ordered and element by element, so the same ranges listed in a
            // different order are not equivalent.
            for (int i = 0; i < this.ranges.Length; i++)
            {
                if (!this.ranges[i].Equals(other.ranges[i]))
                    return false;
            }

            return true;
        }

        #endregion  // IsEquivalentTo

        #region Token

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // The token type is derived from TokenClass, so changing the class also changes the
            // token type this reports.
            get
            {
                switch (this.TokenClass)
                {
                    case TokenClass.Reference:
                        return Token.MemAreaR;

                    case TokenClass.Value:
                        return Token.MemAreaV;

                    case TokenClass.Array:
                        return Token.MemAreaA;

                    default:
                        // Control and any other class are not expected here. In release builds the
                        // code falls back to the value variant without any signal.
                        Debug.Assert(false);
                        return Token.MemAreaV;
                }
            }
        }

        #endregion  // Token

        #region Ranges

        /// <summary>
        /// Gets/sets the ranges the refer to a reduced reference operand.
        /// </summary>
        public CellAddressRange[] Ranges
        {
            // The array itself is returned rather than a copy, so a caller can change the elements
            // in place.
            get { return this.ranges; }
            set { this.ranges = value; }
        }

        #endregion  // Ranges
    }
}
