namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the base class for tokens that implement unary operators.
    /// </summary>
    internal abstract class UnaryOperatorToken : OperatorToken
    {
        #region Constructor

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="tokenClass">The token class for this token.</param>
        public UnaryOperatorToken(TokenClass tokenClass)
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
            // All unary operators share this visitor entry point. The specific operator is
            // identified through Token.
            visitor.VisitUnaryOperatorToken(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            // The return-value overload uses the same shared unary entry point.
            return visitor.VisitUnaryOperatorToken(this);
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
            // The argument overload uses the same shared entry point and passes the argument
            // through.
            return visitor.VisitUnaryOperatorToken(this, argument);
        }

        #endregion  // Accept Overrides
    }
}
