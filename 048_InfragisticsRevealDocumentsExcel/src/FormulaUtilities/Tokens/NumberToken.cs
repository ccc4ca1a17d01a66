namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents an numeric value.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'tNum' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class NumberToken : OperandToken
    {
        #region Member Variables

        /// <summary>
        /// This holds any double, including values beyond the ushort range that IntToken can hold.
        /// </summary>
        private double value;

        #endregion  // Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="NumberToken"/> class.
        /// </summary>
        public NumberToken()
            : base( TokenClass.Value )
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="NumberToken"/> class.
        /// </summary>
        /// <param name="value">The initial value for the token.</param>
        public NumberToken(double value)
            : this()
        {
            // Chaining to the parameterless constructor keeps the token class as Value.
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
            visitor.VisitNumberToken(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitNumberToken(this);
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
            return visitor.VisitNumberToken(this, argument);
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
            // The value is returned boxed as a double.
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
            // The base check runs first, so the cast below only sees a NumberToken.
            if (!base.IsEquivalentTo(sourceContext, comparisonToken, comparisonContext))
                return false;

            NumberToken other = (NumberToken)comparisonToken;

            // Exact double equality is used, so 0.1+0.2 does not match 0.3, and a NaN value is
            // never equivalent, not even to itself.
            return this.value == other.value;
        }

        #endregion  // IsEquivalentTo

        #region Token

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            get { return Token.Number; }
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
            // The context culture controls the decimal separator, so 1.5 is written as "1,5" under
            // a comma-decimal culture. The context must not be null.
            return this.value.ToString(context.Culture);
        }

        #endregion  // ToString

        #endregion  // ToString Overrides

        #region Value

        /// <summary>
        /// Gets/sets the numeric value associated with this token.
        /// </summary>
        public double Value
        {
            get { return this.value; }
            set { this.value = value; }
        }

        #endregion  // Value
    }
}
