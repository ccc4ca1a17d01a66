/*
 * Answers, for an operand index, which token class an operator or function token expects there.
 * Function tokens defer to their Function's per-index rule, reference binary operators want
 * Reference on either side, and all other tokens want Value.
 */
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    /// <summary>
    /// Determines the token class expected for the operand at a given index of the visited token.
    /// </summary>
    internal class ExpectedParameterClassVisitor : FormulaTokenVisitor<int, TokenClass>
    {
        #region Static

        public static readonly ExpectedParameterClassVisitor Instance = new ExpectedParameterClassVisitor();

        #endregion // Statc

        #region Overrides

        #region Public Methods

        /// <summary>
        /// Fallback answer is Value.
        /// </summary>
        public override TokenClass DefaultVisit( FormulaToken token, int index )
        {
            return TokenClass.Value;
        }

        public override void Reset()
        {
        }

        /// <summary>
        /// The index is ignored, so both operands of a binary operator always get the same class.
        /// </summary>
        public override TokenClass VisitBinaryOperatorToken( BinaryOperatorToken token, int index )
        {
            if (token.IsReferenceOperator)
                return TokenClass.Reference;

            return TokenClass.Value;
        }

        public override TokenClass VisitFunctionToken( IFunctionToken token, int index )
        {
            return token.Function.GetExpectedParameterClass( index );
        }

        public override TokenClass VisitUnaryOperatorToken( UnaryOperatorToken token, int index )
        {
            // all unary operator operands are values
            return TokenClass.Value;
        }


        #endregion // Public Methods

        #endregion // Overrides
    }
}
