/*
 * Rebuilds formula text from a parsed token stream by having the base evaluator combine string
 * fragments on a stack, where each operand, operator, function call and parenthesis yields one
 * fragment. Whitespace tokens are held in a pending list as they are visited, and each fragment
 * consumes the kinds of whitespace it asks for. A per-thread instance is reused: Initialize sets
 * the context, the culture-derived union character and whitespace handling, and can also supply an
 * array that receives each token's fragment. Evaluate clears per-run state, runs the base
 * evaluation, then adds a leading "=" unless ShouldIncludeEqualsSign returns false.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities
{
    internal class FormulaStringGenerator : FormulaTokenEvaluator<string>
    {
        private const string EqualsSign = "=";

        /// <summary>
        /// Each thread gets its own instance, so threads never share these mutable fields. On one
        /// thread, however, every Initialize call reconfigures and returns the same object, so one
        /// evaluation must finish before the next Initialize.
        /// </summary>
        [ThreadStatic()]
        private static FormulaStringGenerator _instance;

        private string       _cachedDecimalSeparator;
        private bool         _ignoreWhitespace;
        /// <summary>
        /// When non-null, this array is indexed by the base class's current token index, so it must
        /// have a slot for every token index reached. Each slot holds the text produced for that
        /// token.
        /// </summary>
        private string[]     _tokenPortionsInFormula;
        /// <summary>
        /// This character is placed between function arguments and is derived from the decimal
        /// separator. It is (char)0 after Reset until Initialize runs again.
        /// </summary>
        private char         _unionOperatorResolved;
        /// <summary>
        /// Whitespace tokens visited but not yet attached to a fragment.
        /// </summary>
        private List<AttrSpaceToken> _whitespaceTokens;

        protected FormulaStringGenerator()
        {
            this._whitespaceTokens = new List<AttrSpaceToken>();
        }

        protected override string CreateFunctionNameStackItem(IFunctionToken token, string functionName)
        {
            return functionName;
        }

        public override EvaluationResult<string> Evaluate()
        {
            // Clearing here stops whitespace left from an earlier or abandoned run from being
            // prepended to this formula's first fragment.
            this._whitespaceTokens.Clear();

            // Slots are reset to null so that positions not produced in this run do not keep
            // fragments from the previous formula.
            if (this._tokenPortionsInFormula != null)
                System.Array.Clear(this._tokenPortionsInFormula, 0, this._tokenPortionsInFormula.Length);
            
            var result = base.Evaluate();

            // An incomplete evaluation is passed through unchanged, without the "=" prefix.
            if (!result.Completed)
                return result;

            return this.ShouldIncludeEqualsSign ?
                new EvaluationResult<string>(EqualsSign + result.Result) :
                result;
        }

        protected override string EvaluateBinaryOperatorToken(BinaryOperatorToken token, string firstOperand, string secondOperand)
        {
            // Only the whitespace before the operator is collected here, because the second
            // operand already carries its own leading whitespace. For operands "A1" and " B1",
            // pending whitespace " " and operator "+", the result is "A1 + B1".
            string whitespace = this.GetWhitespace(WhitespaceType.SpacesBeforeNextToken, WhitespaceType.CarriageReturnsBeforeNextToken);
            string result = string.Format("{0}{1}{2}{3}", firstOperand, whitespace, this.GetTokenString(token), secondOperand);
            this.OnTokenPortionGenerated(token, result);
            return result;
        }

        protected override string EvaluateFunctionToken(IFunctionToken token, string functionName, string[] arguments)
        {
            string whitespaceBeforeTrailingParen = this.GetWhitespace(WhitespaceType.SpacesBeforeClosingParens, WhitespaceType.CarriageReturnsBeforeClosingParens);
            string whitespaceBeforeNextToken = this.GetWhitespace(WhitespaceType.SpacesBeforeNextToken, WhitespaceType.CarriageReturnsBeforeNextToken);

            // Leading whitespace comes before the function name. With union character c, the name
            // F and the arguments a and b, the result is "F(acb)"; with no arguments it is "F()".
            var sb = new StringBuilder(string.Format("{0}{1}(", whitespaceBeforeNextToken, functionName));
            
            for (int i = 0; i < arguments.Length; i++)
            {
                sb.Append(arguments[i]);
                if (i != arguments.Length - 1)
                    sb.Append(this._unionOperatorResolved);
            }

            sb.Append(string.Format("{0})", whitespaceBeforeTrailingParen));

            var result = sb.ToString();
            // The fragment is recorded against the wrapped FormulaToken, not against the
            // function-token interface.
            this.OnTokenPortionGenerated(token.FormulaToken, result);
            return result;
        }

        protected override string EvaluateOperandToken(OperandToken token)
        {
            string whitespace = this.GetWhitespace(WhitespaceType.SpacesBeforeNextToken, WhitespaceType.CarriageReturnsBeforeNextToken);
            var result = whitespace + this.GetTokenString(token);
            this.OnTokenPortionGenerated(token, result);
            return result;
        }

        protected override string EvaluateParenToken(ParenToken token, string contents)
        {
            string whitespaceBeforeOpeningParens = this.GetWhitespace(WhitespaceType.SpacesBeforeOpeningParens, WhitespaceType.CarriageReturnsBeforeOpeningParens);
            string whitespaceBeforeClosingParens = this.GetWhitespace(WhitespaceType.SpacesBeforeClosingParens, WhitespaceType.CarriageReturnsBeforeClosingParens);

            string result = string.Format("{0}({1}{2})", whitespaceBeforeOpeningParens, contents, whitespaceBeforeClosingParens);
            this.OnTokenPortionGenerated(token, result);
            return result;
        }
        protected override string EvaluateUnaryOperatorToken(UnaryOperatorToken token, string operand)
        {
            string whitespace = this.GetWhitespace(WhitespaceType.SpacesBeforeNextToken, WhitespaceType.CarriageReturnsBeforeNextToken);
            // A right-associative operator is written before its operand. Otherwise the operand
            // comes first, followed by the whitespace and the operator. For whitespace w, operator
            // op and operand x, this gives "w op x" or "x w op".
            string format = token.IsRightAssociative ? "{0}{1}{2}" : "{2}{0}{1}";
            string result = string.Format(format, whitespace, this.GetTokenString(token), operand);
            this.OnTokenPortionGenerated(token, result);
            return result;
        }

        /// <summary>
        /// The list object is kept and only emptied, so the instance stays reusable. The separator
        /// and union character are cleared, though, so Initialize must run again before the next
        /// Evaluate.
        /// </summary>
        public override void Reset()
        {
            this._cachedDecimalSeparator = null;
            this._ignoreWhitespace = false;
            this._tokenPortionsInFormula = null;
            this._unionOperatorResolved = (char)0;
            this._whitespaceTokens.Clear();
            base.Reset();
        }

        public override bool VisitAttrSpaceToken(AttrSpaceToken token)
        {
            // When whitespace is ignored, nothing is queued, so every GetWhitespace call returns
            // an empty string.
            if (!this._ignoreWhitespace)
                this._whitespaceTokens.Add(token);

            return true;
        }

        public override bool VisitExpToken(ExpToken token)
        {
            string tokenString = this.GetTokenString(token);
            this.OnTokenPortionGenerated(token, tokenString);
            // These fragments go straight onto the base evaluation stack without consuming any
            // pending whitespace.
            base._stack.Push(tokenString);
            return true;
        }        

        public override bool VisitTblToken(TblToken token)
        {
            string tokenString = this.GetTokenString(token);
            this.OnTokenPortionGenerated(token, tokenString);
            base._stack.Push(tokenString);
            return true;
        }

        protected virtual string GetTokenString(FormulaToken token)
        {
            return token.ToString(this.Context, GetFormulaStringInfo.Default);
        }

        /// <summary>
        /// Pending tokens whose type matches none of the requested types stay queued for a later
        /// call. For example, with a pending spaces-before-next-token item and a pending
        /// spaces-before-closing-paren item, a request for the closing-paren types takes only the
        /// second. Walking backwards keeps the lower indices valid after RemoveAt.
        /// </summary>
        private string GetWhitespace(params WhitespaceType[] whitespaceTypes)
        {
            string result = string.Empty;
            // Iterate in reverse and collect all the whitespace involved with
            // the tokens between this token and the last one encountered.  Remove them from
            // the list so if this method is called through more than one path
            // they will not be processed more than once.  This routine prepends
            // whitespace to the result string so as to ensure tokens are processed 
            // in the order they were originally parsed.
            for (int i = this._whitespaceTokens.Count - 1; i >= 0; i--)
            {
                AttrSpaceToken token = this._whitespaceTokens[i];

                foreach (WhitespaceType whitespaceType in whitespaceTypes)
                {
                    if (token.WhitespaceType == whitespaceType)
                    {
                        this._whitespaceTokens.RemoveAt(i);
                        result = GetTokenString(token) + result;
                        break;
                    }
                }
            }
            return result;
        }

        public static FormulaStringGenerator Initialize(FormulaContext context)
        {
            return Initialize(context, false);
        }
        /// <summary>
        /// The array is assigned after InitializeHelper because that helper never touches it. The
        /// other overloads leave any previously assigned array in place until Reset.
        /// </summary>
        public static FormulaStringGenerator Initialize(FormulaContext context, string[] tokenPortionsInFormula)
        {
            FormulaStringGenerator result = Initialize(context);
            result._tokenPortionsInFormula = tokenPortionsInFormula;
            return result;
        }

        public static FormulaStringGenerator Initialize(FormulaContext context, bool ignoreWhitespace)
        {
            // The instance is created lazily the first time it is used on each thread.
            if (Infragistics.Reveal.Documents.Excel.FormulaUtilities.FormulaStringGenerator._instance == null)
                Infragistics.Reveal.Documents.Excel.FormulaUtilities.FormulaStringGenerator._instance = new FormulaStringGenerator();

            FormulaStringGenerator.InitializeHelper(
                _instance, context, ignoreWhitespace);


            return Infragistics.Reveal.Documents.Excel.FormulaUtilities.FormulaStringGenerator._instance;
        }

        protected static void InitializeHelper(FormulaStringGenerator generator, FormulaContext context, bool ignoreWhitespace)
        {
            generator._ignoreWhitespace = ignoreWhitespace;
            // The context and its Culture are dereferenced here, so neither may be null. The union
            // character is then chosen from this separator.
            generator._cachedDecimalSeparator = context.Culture.NumberFormat.NumberDecimalSeparator;
            generator._unionOperatorResolved = FormulaParser.GetUnionOperatorResolved(generator._cachedDecimalSeparator);
            generator.Context = context;
        }
        private void OnTokenPortionGenerated(FormulaToken currentToken, string tokenPortionInFormula)
        {
            // Fragments for composite tokens include their children's text, so a parent's slot
            // holds the whole sub-expression.
            if (_tokenPortionsInFormula != null)
                _tokenPortionsInFormula[(int)_currentTokenIndex] = tokenPortionInFormula;
        }

        /// <summary>
        /// Subclasses can override this to return false, which leaves the "=" off the finished
        /// text.
        /// </summary>
        protected virtual bool ShouldIncludeEqualsSign
        {
            get { return true; }
        }
    }
}
