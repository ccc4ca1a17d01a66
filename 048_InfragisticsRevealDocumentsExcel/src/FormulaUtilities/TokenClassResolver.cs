using System;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities
{
    /// <summary>
    /// Walks a postfix formula as a tree and assigns each token the Value, Reference or Array class
    /// its consumer expects, starting from the root class chosen by formula type.
    /// </summary>
    internal class TokenClassResolver : FormulaTokenEvaluator<TokenClassResolver.FormulaTokenNode>
    {
        #region Member Varibles

        /// <summary>
        /// One resolver per thread, reused across formulas; Initialize must be called before each
        /// Evaluate because it replaces the formula type and context.
        /// </summary>
        [ThreadStatic]
        private static TokenClassResolver _instance;
        private FormulaType _formulaType;

        #endregion  // Member Variables

        #region Constructor

        private TokenClassResolver() 
        {
        }

        #endregion Constructor

        #region Base Class Overrides

        #region Evaluate

        public override EvaluationResult<FormulaTokenNode> Evaluate()
        {
            try
            {
                // Only a completed evaluation has a root node to walk; on error the token classes
                // are left as they were.
                EvaluationResult<FormulaTokenNode> evalResult = base.Evaluate(false);

                if (evalResult.Completed)
                {
                    switch (this._formulaType)
                    {
                        // For these formula types the root is expected to produce a reference
                        // rather than a value, so the whole tree is resolved from a Reference
                        // root.
                        case FormulaType.ListDataValidationFormula:
                        case FormulaType.NamedReferenceFormula:
                        case FormulaType.ExternalNamedReferenceFormula:
                            // This can happen for defined names that refer to a function.
                            evalResult.Result.SetTokenClass(this, TokenClass.Reference, false);
                            break;

                        default:
                            evalResult.Result.SetTokenClass(this, TokenClass.Value, false);
                            break; 
                    }
                    
                }

                return evalResult;
            }
            finally
            {
                // Reset runs even when evaluation throws, so the reused per-thread instance never
                // carries state into the next formula.
                this.Reset();
            }
        }

        #endregion  // Evaluate

        #region EvaluateBinaryOperatorToken

        protected override FormulaTokenNode EvaluateBinaryOperatorToken(BinaryOperatorToken token, FormulaTokenNode firstOperand, FormulaTokenNode secondOperand)
        {
            switch (token.Token)
            {
                case Token.Isect:
                case Token.Range:
                case Token.Union:
                    // Intersection, range and union only make sense between references; a value
                    // operand rejects the formula here rather than producing a token with no valid
                    // class.
                    if (firstOperand.GetTokenClass(this) != TokenClass.Reference ||
                        secondOperand.GetTokenClass(this) != TokenClass.Reference)
                    {
                        this.OnError();
                        // After OnError the returned default node has no parameter array, so it
                        // must not be walked.
                        return default(FormulaTokenNode);
                    }

                    break;
            }

            return new FormulaTokenNode(this._currentTokenIndex, firstOperand, secondOperand);
        }

        #endregion  // EvaluateBinaryOperatorToken

        #region EvaluateFunctionToken

        protected override FormulaTokenNode EvaluateFunctionToken(IFunctionToken token, FormulaTokenNode functionName, FormulaTokenNode[] arguments)
        {
            var func = token.Function;

            if (func.ForcedReferenceIndices != null)
            {
                // If a #REF! error was previously created, don't treat it as an error through this check. It's possible that it does not match what the
                // function needs, but rather than error, we will just assume it's the result of a valid reference type.
                foreach (var currentIndex in func.ForcedReferenceIndices)
                {
                    // Indices past the supplied arguments are skipped, so optional trailing
                    // arguments that were omitted are not checked.
                    if (currentIndex < arguments.Length &&
                        arguments[currentIndex].GetTokenClass(this) != TokenClass.Reference)
                    {
                        var argIndex = arguments[currentIndex].FormulaTokenIndex;

                        // A #REF! error literal is accepted where a reference is required, so a
                        // formula whose reference was already invalidated still resolves.
                        if (!(this.Context.Formula.PostfixTokenList[argIndex] is ErrToken refErrToken) || refErrToken.Value != ErrorValue.InvalidCellReference)
                        {
                            this.OnError();
                            return default(FormulaTokenNode);
                        }
                    }
                }
            }

            return new FormulaTokenNode(this._currentTokenIndex, arguments);
        }

        #endregion  // EvaluateFunctionToken

        #region EvaluateOperandToken

        protected override FormulaTokenNode EvaluateOperandToken(OperandToken token)
        {
            // Operands are leaves; the shared empty array avoids allocating per operand.
            return new FormulaTokenNode(this._currentTokenIndex, FormulaTokenNode.EmptyArray);
        }

        #endregion  // EvaluateOperandToken

        #region EvaluateParenToken

        protected override FormulaTokenNode EvaluateParenToken(ParenToken token, FormulaTokenNode contents)
        {
            // Parens keep their single child so class assignment can pass straight through them.
            return new FormulaTokenNode(this._currentTokenIndex, contents);
        }

        #endregion  // EvaluateParenToken

        #region EvaluateUnaryOperatorToken

        protected override FormulaTokenNode EvaluateUnaryOperatorToken(UnaryOperatorToken token, FormulaTokenNode operand)
        {
            return new FormulaTokenNode(this._currentTokenIndex, operand);
        }

        #endregion  // EvaluateUnaryOperatorToken

        #region Reset

        public override void Reset()
        {
            base.Reset();
        }

        #endregion  // Reset

        #endregion  // Base Class Overrides

        #region Methods

        #region Initialize

        public static TokenClassResolver Initialize(FormulaContext context, FormulaType formulaType)
        {
            if (_instance == null)
                _instance = new TokenClassResolver();

            _instance._formulaType = formulaType;

            _instance.Context = context;

            return _instance;
        }

        #endregion  // Initialize

        #region SetTokenClass

        /// <summary>
        /// Writes the class into the postfix list; tokens that are shared immutable instances must
        /// be swapped for their array-class instance instead of mutated.
        /// </summary>
        private void SetTokenClass(ushort tokenIndex, TokenClass tokenClass)
        {
            FormulaToken[] postfixTokenList = this.Context.Formula.PostfixTokenList;
            FormulaToken token = postfixTokenList[tokenIndex];

            // Skipping an unchanged class also avoids replacing a shared operator instance with
            // itself.
            if (token.TokenClass == tokenClass)
                return;

            // Any token that has a class property needs to be modifed if given the 'Array' class since
            // tis is indicated by setting the high bit of the class byte in the token itself.
            if (tokenClass == TokenClass.Array)
            {
                // These operator and missing-argument tokens are singletons whose TokenClass
                // setter does nothing, so the array-class singleton is stored in the list instead.
                switch (token.Token)
                {
                    case Token.Add:
                        postfixTokenList[tokenIndex] = AddOperator.InstanceArrayClass;
                        return;
                    case Token.Concat:
                        postfixTokenList[tokenIndex] = ConcatOperator.InstanceArrayClass;
                        return;
                    case Token.Div:
                        postfixTokenList[tokenIndex] = DivOperator.InstanceArrayClass;
                        return;
                    case Token.EQ:
                        postfixTokenList[tokenIndex] = EQOperator.InstanceArrayClass;
                        return;
                    case Token.LE:
                        postfixTokenList[tokenIndex] = LEOperator.InstanceArrayClass;
                        return;
                    case Token.LT:
                        postfixTokenList[tokenIndex] = LTOperator.InstanceArrayClass;
                        return;
                    case Token.GE:
                        postfixTokenList[tokenIndex] = GEOperator.InstanceArrayClass;
                        return;
                    case Token.GT:
                        postfixTokenList[tokenIndex] = GTOperator.InstanceArrayClass;
                        return;
                    case Token.MissArg:
                        postfixTokenList[tokenIndex] = MissArgToken.InstanceArrayClass;
                        return;
                    case Token.Mul:
                        postfixTokenList[tokenIndex] = MulOperator.InstanceArrayClass;
                        return;
                    case Token.NE:
                        postfixTokenList[tokenIndex] = NEOperator.InstanceArrayClass;
                        return;
                    case Token.Percent:
                        postfixTokenList[tokenIndex] = PercentOperator.InstanceArrayClass;
                        return;
                    case Token.Power:
                        postfixTokenList[tokenIndex] = PowerOperator.InstanceArrayClass;
                        return;
                    case Token.Sub:
                        postfixTokenList[tokenIndex] = SubOperator.InstanceArrayClass;
                        return;
                    case Token.Uminus:
                        postfixTokenList[tokenIndex] = UminusOperator.InstanceArrayClass;
                        return;
                    case Token.Uplus:
                        postfixTokenList[tokenIndex] = UplusOperator.InstanceArrayClass;
                        return;
                }
            }

            // Due to some special cases, where operators may be our of sync with the token class it's associated with, in the interest
            // of performance, we're not going to verify that the token's class is actually a Value when we modify it's class here.
            // This just jumps directly to setting the class
            token.TokenClass = tokenClass;
        }

        #endregion  // SetTokenClass

        #endregion  // Methods

        #region Nested types

        #region FormulaTokenNode

        /// <summary>
        /// A lightweight tree node: the index of a token in the postfix list plus the nodes of its
        /// operands or arguments.
        /// </summary>
        public struct FormulaTokenNode
        {
            #region Member Variables

            private readonly ushort _formulaTokenIndex;
            private readonly FormulaTokenNode[] _paramNodes;

            public static readonly FormulaTokenNode[] EmptyArray = new FormulaTokenNode[0];

            #endregion  // Member Variables

            #region Constructor
            /// <summary>
            /// paramNodes is kept as given, not copied; for a paren token it must hold exactly one
            /// node, since index 0 is read.
            /// </summary>
            public FormulaTokenNode(ushort formulaTokenIndex, params FormulaTokenNode[] paramNodes)
            {
                _formulaTokenIndex = formulaTokenIndex;
                _paramNodes = paramNodes;
            }

            #endregion  // Constructor

            #region Methods

            #region SetTokenClass

            /// <summary>
            /// Applies the class this node's consumer expects, then recurses so each child gets the
            /// class its parent token expects at that argument position.
            /// </summary>
            public void SetTokenClass(TokenClassResolver owner, TokenClass tokenClass, bool forceArrayClass)
            {
                FormulaToken formulaToken = owner.Context.Formula.PostfixTokenList[_formulaTokenIndex];

                if (tokenClass == TokenClass.Reference)
                {
                    // Certain formula types will always give References an Array class. If it wasn't already modified to a REF
                    // token type where we would want to keep it's Reference class for those cases, we should update forceArrayClass.
                    switch (owner._formulaType)
                    {
                        // In named references and array formulas a Value-class token that is used
                        // as a reference becomes Array, and that forcing flows down to all
                        // children.
                        case FormulaType.NamedReferenceFormula:
                        case FormulaType.ExternalNamedReferenceFormula:
                        case FormulaType.ArrayFormula:
                            if (formulaToken.TokenClass != TokenClass.Reference)
                                forceArrayClass = true;
                            break;
                    }
                }

                // Handle whether the token's class needs to be updated.
                if (tokenClass == TokenClass.Reference)
                {
                    // A Reference or Array token already has a fitting class; only a Value token
                    // under forced-array mode is changed.
                    if (formulaToken.TokenClass == TokenClass.Value && forceArrayClass)
                        owner.SetTokenClass(_formulaTokenIndex, TokenClass.Array);
                }
                else if (tokenClass == TokenClass.Value)
                {
                    if (forceArrayClass)
                        owner.SetTokenClass(_formulaTokenIndex, TokenClass.Array);
                    else
                        owner.SetTokenClass(_formulaTokenIndex, TokenClass.Value);
                }
                else if (tokenClass == TokenClass.Array)
                {
                    owner.SetTokenClass(_formulaTokenIndex, TokenClass.Array);

                    // Once a node is array class, every descendant is array class too, whatever
                    // its own expected class.
                    forceArrayClass = true; // Force any sub-nodes to the array class
                }

                // Apparently the parameter nodes for a paren token do not have any class requirements. At least not in the cases seen so far.
                if (formulaToken is ParenToken)
                {
                    // A paren passes its parent's requested class to its contents unchanged rather
                    // than using a per-argument expectation.
                    this._paramNodes[0].SetTokenClass(owner, tokenClass, forceArrayClass);
                }
                else
                {
                    // iterate the parameter nodes to correct the tokens under this node
                    for (int i = 0, length = _paramNodes.Length; i < length; ++i)
                        _paramNodes[i].SetTokenClass(owner, formulaToken.Accept(ExpectedParameterClassVisitor.Instance, i), forceArrayClass);
                }
            }

            #endregion  // SetTokenClass

            #endregion  // Methods

            #region Properties

            #region FormulaTokenIndex

            public ushort FormulaTokenIndex
            {
                get { return _formulaTokenIndex; }
            }

            #endregion  // FormulaTokenIndex

            #region GetTokenClass

            /// <summary>
            /// Reports the effective class of a node, looking through any number of nested parens
            /// to the token inside.
            /// </summary>
            public TokenClass GetTokenClass(TokenClassResolver owner)
            {
                FormulaToken formulaToken = owner.Context.Formula.PostfixTokenList[_formulaTokenIndex];

                // Apparently the parameter nodes for a paren token do not have any class requirements. At least not in the cases seen so far.
                if (formulaToken is ParenToken)
                    return this._paramNodes[0].GetTokenClass(owner);

                return formulaToken.TokenClass;
            }

            #endregion  // GetTokenClass

            #endregion  // Properties
        }

        #endregion  // FormulaTokenNode

        #endregion  // Nested types
    }
}
