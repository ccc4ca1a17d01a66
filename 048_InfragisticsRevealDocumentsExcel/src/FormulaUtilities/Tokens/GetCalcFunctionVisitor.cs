using Infragistics.Reveal.Documents.Excel.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    /// <summary>
    /// Visits the tokens to retrieve the calc engine implementation of the function or operator.
    /// </summary>
    internal class GetCalcFunctionVisitor : FormulaTokenVisitor<UltraCalcFunctionFactory, ExcelCalcFunction>
    {
        #region Static

        public static readonly GetCalcFunctionVisitor Instance = new GetCalcFunctionVisitor();

        #endregion // Static

        #region Overrides

        #region Public Methods

        /// <summary>
        /// Null means the token has no calc engine function, for example a plain operand.
        /// </summary>
        public override ExcelCalcFunction DefaultVisit( FormulaToken token, UltraCalcFunctionFactory functionFactory )
        {
            return null;
        }

        public override void Reset()
        {
        }

        /// <summary>
        /// Visits the specified BinaryOperatorToken.
        /// </summary>
        /// <param name="token">The token to visit.</param>
        /// <param name="functionFactory">The factory providing the calc engine functions.</param>
        /// <returns>The value returned by the visited token.</returns>
        public override ExcelCalcFunction VisitBinaryOperatorToken( BinaryOperatorToken token, UltraCalcFunctionFactory functionFactory )
        {
            // Reference operators map to named calc functions, while arithmetic and comparison
            // operators map to operator functions. Any token not listed returns null.
            switch ( token.Token )
            {
                case Token.Isect:
                    return functionFactory[ "xlintersect" ];
                case Token.Range:
                    return functionFactory[ "xlrange" ];
                case Token.Union:
                    return functionFactory[ "xlunion" ];
                case Token.Add:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.Add );
                case Token.Concat:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.Concatenate );
                case Token.Div:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.Divide );
                case Token.EQ:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.Equal );
                case Token.Power:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.Exponent );
                case Token.GT:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.GreaterThan );
                case Token.GE:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.GreaterThanOrEqual );
                case Token.LT:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.LessThan );
                case Token.LE:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.LessThanOrEqual );
                case Token.Mul:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.Multiply );
                case Token.NE:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.NotEqual );
                case Token.Sub:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.Subtract );
                default:
                    return null;
            }
        }

        /// <summary>
        /// Visits the specified IFunctionToken.
        /// </summary>
        /// <param name="token">The token to visit.</param>
        /// <param name="functionFactory">The factory providing the calc engine functions.</param>
        /// <returns>The value returned by the visited token.</returns>
        public override ExcelCalcFunction VisitFunctionToken( IFunctionToken token, UltraCalcFunctionFactory functionFactory )
        {
            Function function = token.Function;
            string functionName = function.Name;

            // The calc engine knows this function by its name without the period.
            if ( function.ID == 261 )
            {
                int pos = functionName.IndexOf( '.' );
                functionName = functionName.Substring( 0, pos ) + functionName.Substring( pos + 1 );
            }

            // What happens for a name the factory doesn't know depends on the factory's indexer.
            return functionFactory[ functionName ];
        }

        /// <summary>
        /// Visits the specified ParenToken.
        /// </summary>
        /// <param name="token">The token to visit.</param>
        /// <param name="argument">The argument passed to the visitor method.</param>
        /// <returns>The value returned by the visited token.</returns>
        public override ExcelCalcFunction VisitParenToken( ParenToken token, UltraCalcFunctionFactory argument )
        {
            // Parentheses only group operands and have no calc function of their own.
            return null;
        }

        /// <summary>
        /// Visits the specified UnaryOperatorToken.
        /// </summary>
        /// <param name="token">The token to visit.</param>
        /// <param name="functionFactory">The factory providing the calc engine functions.</param>
        /// <returns>The value returned by the visited token.</returns>
        public override ExcelCalcFunction VisitUnaryOperatorToken( UnaryOperatorToken token, UltraCalcFunctionFactory functionFactory )
        {
            // Only percent, unary minus and unary plus map to operators; any other unary token
            // returns null.
            switch ( token.Token )
            {
                case Token.Percent:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.Percent );
                case Token.Uminus:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.UnaryMinus );
                case Token.Uplus:
                    return functionFactory.GetOperator( UltraCalcOperatorFunction.UnaryPlus );
                default:
                    return null;
            }
        }

        #endregion // Public Methods

        #endregion // Overrides
    }
}
