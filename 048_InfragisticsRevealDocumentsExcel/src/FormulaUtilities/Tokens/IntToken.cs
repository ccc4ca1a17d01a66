namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents an integer constant
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'tInt' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class IntToken : OperandToken
    {
        #region Member Variables

        /// <summary>
        /// This is an unsigned 16-bit value, so only 0 through 65535 can be held. Any other number
        /// has to be a NumberToken instead.
        /// </summary>
        private ushort value;

        #endregion  // Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="IntToken"/> class.
        /// </summary>
        public IntToken()
            : base( TokenClass.Value )
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="IntToken"/> class.
        /// </summary>
        /// <param name="value">The value for the token.</param>
        public IntToken(ushort value)
            : this()
        {
            // Chaining to the parameterless constructor keeps the token class as Value for every
            // IntToken, whichever constructor is used.
            this.value = value;
        }

        #endregion  // Constructor

        #region Accept Overrides

        /// <summary>
        /// Accepts a visitor without an argument or return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        public override void Accept(FormulaTokenVisitor visitor)
        {
            // The visitor is given the concrete IntToken so it can read Value without casting.
            visitor.VisitIntToken(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitIntToken(this);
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
            return visitor.VisitIntToken(this, argument);
        }

        #endregion  // Accept Overrides

        #region GetCalcValue

        /// <summary>
        /// Returns the result of evaluating the operand.
        /// </summary>
        /// <param name="context">The context to use for resolving references and evaluating functions.</param>
        /// <returns></returns>
        public override object GetCalcValue(FormulaContext context)
        {
            // The value is returned boxed as a ushort, not converted to double. A consumer that
            // compares it with a boxed double will not find the two equal even when the numbers
            // match.
            return this.value;
        }

        #endregion  // GetCalcValue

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
            // The base comparison runs first. The cast below relies on it returning false when the
            // other token is not of the same kind.
            if (!base.IsEquivalentTo(sourceContext, comparisonToken, comparisonContext))
                return false;

            // A direct cast is used here, so an InvalidCastException would follow if the base
            // check ever let another token type through.
            IntToken other = (IntToken)comparisonToken;

            // Only the numeric value is compared, so IntToken 5 is not equivalent to NumberToken
            // 5.0 under this check.
            return this.value == other.value;
        }

        #endregion  // IsEquivalentTo

        #region Token

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            get { return Token.Int; }
        }

        #endregion  // Token

        #region ToString Overrides

        #region ToString

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // The text uses the default conversion with no context culture. Because the value is
            // an integer there is no decimal separator that a culture could change.
            return this.value.ToString();
        }

        #endregion  // ToString

        #endregion  // ToString Overrides

        #region Value

        /// <summary>
        /// Gets/sets the integer value associated with this token.
        /// </summary>
        public ushort Value
        {
            // This property is mutable even though the token may already sit in a parsed formula.
            // Changing it changes that formula in place.
            get { return this.value; }
            set { this.value = value; }
        }

        #endregion  // Value
    }
}
