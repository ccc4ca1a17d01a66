/*
 * Represents the binary addition operator token as two shared, unchangeable instances, one of
 * value class and one of array class. A token's class is changed by swapping which instance sits
 * in the token list, because the TokenClass setter ignores assignments.
 */
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    internal class AddOperator : BinaryOperatorToken
    {
        #region Member Variables

        public static readonly AddOperator Instance = new AddOperator(TokenClass.Value);
        /// <summary>
        /// TokenClassResolver.SetTokenClass puts this instance in place of an Add token when that
        /// token must take the array class.
        /// </summary>
        public static readonly AddOperator InstanceArrayClass = new AddOperator(TokenClass.Array);

        #endregion // Member Variables

        #region Constructor

        /// <summary>
        /// Private, so the two static fields are the only instances.
        /// </summary>
        private AddOperator(TokenClass tokenClass) : base(tokenClass) { }

        #endregion // Constructor

        #region Base Class Overrides

        #region Precedence

        public override int Precedence { get { return 6; } }

        #endregion // Precedence

        #region Token
        public override Token Token { get { return Token.Add; } }

        #endregion  // Token

        #region ToString

        public override string ToString(FormulaContext context, Serialization.GetFormulaStringInfo getFormulaStringInfo)
        {
            return "+";
        }

        #endregion // ToString

        #region TokenClass

        public override TokenClass TokenClass
        {
            // Do not allow setting the tokenClass on these, since they are immutable
            set { }
        }

        #endregion  // TokenClass

        #endregion // Base Class Overrides
    }
}
