using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities
{
    /// <summary>
    /// This class links the skip attributes of IF and CHOOSE functions to the selector function tokens that own them.
    /// </summary>
    internal class TokenReferenceResolver : FormulaTokenEvaluator<FormulaToken>
    {
        #region Nested types

        /// <summary>
        /// Records a skip token along with its position in the postfix list, since the owning IF or
        /// CHOOSE stores positions rather than tokens.
        /// </summary>
        private struct SkipTokenInfo
        {
            public readonly AttrSkipToken Token;
            public readonly ushort Index;

            public SkipTokenInfo(AttrSkipToken token, ushort index)
            {
                Token = token;
                Index = index;
            }
        }

        #endregion // Nested types

        #region Member Variables

        [ThreadStatic]
        private static TokenReferenceResolver _instance;
        /// <summary>
        /// IF and CHOOSE attr tokens are pushed in the order visited and popped when their function
        /// call is reached, so nested calls match innermost first.
        /// </summary>
        private readonly Stack<FormulaToken> _ifAndChooseTokens = new Stack<FormulaToken>();
        private FormulaToken[] _postfixTokenList;
        /// <summary>
        /// Skip tokens accumulate until the enclosing IF or CHOOSE pops one per argument after the
        /// first.
        /// </summary>
        private readonly Stack<SkipTokenInfo> _skipTokens = new Stack<SkipTokenInfo>();

        #endregion  // Member Variables

        #region Constructors

        private TokenReferenceResolver() { }

        #endregion  // Constructors

        #region Base Class Overrides

        #region EvaluateBinaryOperatorToken

        protected override FormulaToken EvaluateBinaryOperatorToken(BinaryOperatorToken token, FormulaToken firstOperand, FormulaToken secondOperand)
        {
            return token;
        }

        #endregion // EvaluateBinaryOperatorToken

        #region EvaluateFunctionToken

        protected override FormulaToken EvaluateFunctionToken(IFunctionToken token, FormulaToken functionName, FormulaToken[] arguments)
        {
            // Only fixed-argument function tokens are checked; other function tokens pass through
            // without linking.
            FunctionVOperator funcToken = token as FunctionVOperator;

            // If this function may select which inputs are going to be used we need to verify the arguments evaluated by the function
            // are only the ones that should be used for results. This means changing all the skip blocks of those parameters to use attrs.
            if (funcToken != null && funcToken.Function.IsOptimizableSelector && _ifAndChooseTokens.Count > 0)
            {
                if (funcToken.Function.ID == (int) FunctionIndex.If)
                {
                    // The top of the stack may belong to a CHOOSE; the as-cast then yields null
                    // and the IF is treated as unlinked.
                    AttrIfToken ifToken = _ifAndChooseTokens.Pop() as AttrIfToken;
                    // If this doesn't have an appropriate If token that was added to the stack, this may be part of an expression consuming the original If's result.
                    // So we may not have consumed an appropriate token on the stack as a result of using attrs for ifs. An example would be: IF(...)+5
                    if (ifToken == null)
                    {
                        // As with CHOOSE, an unmatched IF returns without calling OnError, so
                        // evaluation carries on.
                        return token.FormulaToken;
                    }

                    // If there was no error, this returns a non-null value
                    ifToken.SkipTokenIndexes.Clear();
                    // Earlier links are cleared first so re-running the resolver on the same
                    // formula does not duplicate indexes.
                    ifToken.IfFunctionIndex = this._currentTokenIndex;

                    // At this point we can evaluate which attr tokens we have earned from the previous evaluations
                    for (int i = 1; i < arguments.Length; ++i)
                    {
                        SkipTokenInfo info = _skipTokens.Pop();
                        ifToken.SkipTokenIndexes.Insert(0, info.Index);
                        info.Token.OwningSelectorFunctionIndex = this._currentTokenIndex;
                    }
                }
                else if (funcToken.Function.ID == (int) FunctionIndex.Choose)
                {
                    AttrChooseToken chooseToken = _ifAndChooseTokens.Pop() as AttrChooseToken;
                    // If this doesn't have an appropriate Choose token that was added to the stack, this may be part of an expression consuming the Choose's result.
                    // So we may not have consumed an appropriate token on the stack as a result of using attrs for skipping.
                    // An example would be: CHOOSE(...)+5
                    if (chooseToken == null)
                    {
                        // An unmatched CHOOSE returns without calling OnError, so evaluation
                        // carries on.
                        return token.FormulaToken;
                    }

                    // If there was no error, this returns a non-null value
                    chooseToken.SkipTokenIndexes.Clear();
                    chooseToken.ChooseFunctionIndex = this._currentTokenIndex;

                    // At this point we can evaluate which attr tokens we have earned from the previous evaluations
                    for (int i = 1; i < arguments.Length; ++i)
                    {
                        SkipTokenInfo info = _skipTokens.Pop();
                        chooseToken.SkipTokenIndexes.Insert(0, info.Index);
                        info.Token.OwningSelectorFunctionIndex = this._currentTokenIndex;
                    }
                }
            }

            return token.FormulaToken;
        }

        #endregion  // EvaluateFunctionToken

        #region EvaluateOperandToken

        protected override FormulaToken EvaluateOperandToken(OperandToken token)
        {
            return token;
        }

        #endregion // EvaluateOperandToken

        #region EvaluateParenToken

        protected override FormulaToken EvaluateParenToken(ParenToken token, FormulaToken contents)
        {
            return token;
        }

        #endregion // EvaluateParenToken

        #region EvaluateUnaryOperatorToken

        protected override FormulaToken EvaluateUnaryOperatorToken(UnaryOperatorToken token, FormulaToken operand)
        {
            return token;
        }

        #endregion  // EvaluateUnaryOperatorToken

        #region PostfixTokenList

        /// <summary>
        /// Evaluation walks this list, which may differ from the context formula's list when the
        /// two-argument Initialize is used.
        /// </summary>
        protected override FormulaToken[] PostfixTokenList { get { return this._postfixTokenList; } }

        #endregion  // PostfixTokenList

        #region Reset

        public override void Reset()
        {
            // Both stacks are emptied so a formula that failed part way does not leave attr or
            // skip tokens for the next one.
            _ifAndChooseTokens.Clear();
            _postfixTokenList = null;
            _skipTokens.Clear();

            base.Reset();
        }

        #endregion  // Reset

        #region VisitAttrChooseToken

        public override bool VisitAttrChooseToken(AttrChooseToken token)
        {
            _ifAndChooseTokens.Push(token);
            return true;
        }

        #endregion  // VisitAttrChooseToken

        #region VisitAttrIfToken

        public override bool VisitAttrIfToken(AttrIfToken token)
        {
            _ifAndChooseTokens.Push(token);
            return true;
        }

        #endregion  // VisitAttrIfToken

        #region VisitAttrSkipToken

        public override bool VisitAttrSkipToken(AttrSkipToken token)
        {
            // The index is captured at visit time because it is the token's position in the list
            // being walked.
            _skipTokens.Push(new SkipTokenInfo(token, this._currentTokenIndex));
            return true;
        }

        #endregion  // VisitAttrSkipToken

        #endregion  // Base Class Overrides

        #region Methods

        #region Initialize

        public static TokenReferenceResolver Initialize(FormulaContext context)
        {
            return Initialize(context, context.Formula.PostfixTokenList);
        }

        /// <summary>
        /// Lets the caller link tokens in a list other than the formula's own, for instance one
        /// still being built.
        /// </summary>
        public static TokenReferenceResolver Initialize(FormulaContext context, FormulaToken[] postfixTokenList)
        {
            if (_instance == null)
                _instance = new TokenReferenceResolver();

            _instance._postfixTokenList = postfixTokenList;

            _instance.Context = context;

            return _instance;
        }

        #endregion  // Initialize

        #endregion  // Methods
    }
}
