/*
 * Wraps one error value as a formula operand of class Value, except that the
 * invalid-cell-reference error reports class Reference, both when set through the constructor and
 * whenever TokenClass is read. Evaluation turns the stored value into the calc engine's error
 * value, with circularity evaluating to 0, and equivalence holds only between tokens with the same
 * error value. The Accept overloads route to VisitErrToken with or without a result or argument.
 */
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    #region ErrToken

    /// <summary>
    /// Represents the operand of a formula.
    /// </summary>
    internal class ErrToken : OperandToken
    {
        /// <summary>
        /// Backs Value; the parameterless constructor leaves it at the enum default until Value is
        /// set.
        /// </summary>
        private ErrorValue value;

        #region Constructors
        #region Public

        /// <summary>
        /// Initializes a new instance of the <see cref="T:ErrToken"/> class.
        /// </summary>
        public ErrToken()
            : base( TokenClass.Value )
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="T:ErrToken"/> class.
        /// </summary>
        /// <param name="value">The error value of the token.</param>
        public ErrToken( ErrorValue value )
            : this()
        {
            this.value = value;
            // Also stores Reference in the base class, in addition to the getter's check below.
            if (this.value == ErrorValue.InvalidCellReference)
                this.TokenClass = TokenClass.Reference;
        }
        #endregion // Public
        #endregion // Constructors

        #region Methods

        #region Public

        public override void Accept( FormulaTokenVisitor visitor )
        {
            visitor.VisitErrToken( this );
        }

        public override TResult Accept<TResult>( FormulaTokenVisitor<TResult> visitor )
        {
            return visitor.VisitErrToken( this );
        }

        public override TResult Accept<TArgument, TResult>( FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument )
        {
            return visitor.VisitErrToken( this, argument );
        }

        public override object GetCalcValue( FormulaContext context )
        {
            // A circular reference evaluates to the number 0 instead of an error.
            if (this.value == ErrorValue.Circularity)
                return 0;

            return this.value.ToCalcErrorValue();
        }

        public override bool IsEquivalentTo( FormulaContext sourceContext, FormulaToken comparisonToken, FormulaContext comparisonContext )
        {
            if (false == base.IsEquivalentTo( sourceContext, comparisonToken, comparisonContext ))
                return false;

            ErrToken comparisonOperand = (ErrToken)comparisonToken;

            // Only the error values are compared; the two contexts play no part here.
            return this.value == comparisonOperand.value;
        }

        #endregion // Public
        #endregion // Methods

        #region Properties

        #region Public Override Properties

        public override Token Token
        {
            get { return FormulaUtilities.Tokens.Token.Err; }
        }

        public override TokenClass TokenClass
        {
            get
            {
                // Since we need this for array formulas, forcing the return tokenclass
                // to reference for certain, known error values will allow us to not 
                // have to cast.
                if (this.Value == ErrorValue.InvalidCellReference)
                    return TokenClass.Reference;

                // Every other error value falls back to the class held by the base, which the
                // constructors start at Value.
                return base.TokenClass;
            }
        }
        #endregion // Public Override Properties

        #endregion // Properties

        #region Overrides

        #region Public

        public override string ToString( FormulaContext context, Serialization.GetFormulaStringInfo getFormulaStringInfo )
        {
            return value.ToString();
        }

        #endregion // Public

        #endregion // Overrides
        #region Public Properties

        /// <summary>
        /// Setting Value does not rewrite the stored class, but the TokenClass getter rereads it,
        /// so switching to InvalidCellReference still reports Reference.
        /// </summary>
        public ErrorValue Value
        {
            get { return this.value; }
            set { this.value = value; }
        }

        #endregion
    }
    #endregion // ErrToken
}
