namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the base class for tokens that implement binary operators.
    /// </summary>
    internal abstract class BinaryOperatorToken : OperatorToken
    {
        #region Constructor

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="tokenClass">The token class for this token.</param>
        public BinaryOperatorToken(TokenClass tokenClass)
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
            // All binary operators share this single visitor entry point. A visitor has to inspect
            // Token to tell "<" from "*".
            visitor.VisitBinaryOperatorToken(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            // Visitors with a return value also receive every binary operator through this one
            // method.
            return visitor.VisitBinaryOperatorToken(this);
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
            return visitor.VisitBinaryOperatorToken(this, argument);
        }

        #endregion  // Accept Overrides

        #region IsReferenceOperator

        /// <summary>
        /// Gets an indication of if the operator expects reference operands.
        /// </summary>
        public virtual bool IsReferenceOperator
        {
            // This returns false unless overridden. Only IsectOperator returns true here, and it
            // expects reference operands.
            get { return false; }
        }

        #endregion  // IsReferenceOperator
    }
}
