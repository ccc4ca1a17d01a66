/*
 * Resolves add-in function calls in a parsed formula by walking its tokens through the
 * FormulaTokenEvaluator base. Only function tokens marked as the add-in placeholder are changed:
 * their function is looked up by the name in the accompanying name token, and an unresolved named
 * reference is rebound to one from the workbook's add-in functions reference. Every other token
 * kind is returned as is. One instance is kept per thread and reused, so Initialize must run
 * before each evaluation to point it at the current FormulaContext.
 */
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities
{
    using System;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;
    using Infragistics.Reveal.Documents.Excel;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Replaces all 'addin' function tokens withing a formula with the actual function tokens
    /// </summary>
    internal class AddInFunctionResolver : FormulaTokenEvaluator<FormulaToken>
    {
        #region Member Variables
            /// <summary>
            /// Being thread-static, the field starts null on every thread, so each thread builds
            /// its own resolver on its first Initialize call and concurrent evaluations never share
            /// one Context.
            /// </summary>
            [ThreadStatic]
            static AddInFunctionResolver _instance;
        #endregion //Member Variables

        #region Constructor
            /// <summary>
            /// Private so that instances come only from Initialize, which reuses the per-thread
            /// one.
            /// </summary>
            private AddInFunctionResolver()
            {
            }
        #endregion Constructor

        #region Methods
            #region EvaluateBinaryOperatorToken
                protected override FormulaToken EvaluateBinaryOperatorToken(BinaryOperatorToken token, FormulaToken firstOperand, FormulaToken secondOperand)
                {
                    return token;
                }
            #endregion // EvaluateBinaryOperatorToken

            #region EvaluateFunctionToken
                protected override FormulaToken EvaluateFunctionToken(IFunctionToken token, FormulaToken functionName, FormulaToken[] arguments)
                {
                    // Any non-placeholder function token skips the block and is returned unchanged
                    // through token.FormulaToken.
                    if (token.Function == Function.AddInFunction)
                    {
                        NameToken nameToken = functionName as NameToken;
                        if (null != nameToken)
                        {
                            string functionNameString = nameToken.Name;
                            if (null != functionNameString)
                            {
                                // Mutates the token in place, so the tree being evaluated carries
                                // the resolved function afterwards.
                                token.Function = Function.GetFunction(functionNameString);                                

                                NamedReferenceBase namedReference = nameToken.NamedReference;
                                // Only a reference of type None is rebound; one already resolved
                                // keeps its target, and Name and Scope are carried over to the
                                // lookup.
                                if (namedReference.Type == ReferenceType.None)
                                    nameToken.NamedReference = this.Context.Workbook.AddInFunctionsWorkbookReference.GetNamedReference(namedReference.Name, namedReference.Scope, true);
                            }
                        }
                    }
                    return token.FormulaToken;
                }
            #endregion // EvaluateFunctionToken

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
            #endregion // EvaluateUnaryOperatorToken
        #endregion // Methods

        #region Static methods
            public static AddInFunctionResolver Initialize(FormulaContext context)
            {
                if (_instance == null)
                {
                    _instance = new AddInFunctionResolver();
                }
                // Reassigned on every call, including reuse, so the shared instance never
                // evaluates against a stale context.
                _instance.Context = context;
                return _instance;
            }
        #endregion Static methods
    }
}
