/*
 * Turns a filter string into an IFilterExpression tree. FilterExpressionParsingHelper first parses
 * the text with FilterSyntaxParser, then walks the syntax tree with
 * FilterExpressionConversionVisitor. The visitor uses a stack: each Visit method visits its child
 * nodes, pops their converted results and pushes one node for itself, so after the root is visited
 * its converted tree is on top. Conversion problems are added to an error list rather than thrown,
 * and the helper then fills either Errors or Result of the returned FilterExpressionParsingResult.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Runtime.CompilerServices;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.DataSource
{
    internal class FilterExpressionConversionVisitor : FilterSyntaxVisitor
    {
        /// <summary>
        /// Converted subtrees wait here until the parent node's visit pops them; every visit pushes
        /// one node, so a pop right after a child visit gets that child's result.
        /// </summary>
        private Stack<IFilterExpression> _conversionStack = new Stack<IFilterExpression>();
        private StringBuilder _sb = new StringBuilder();
        private IFilterExpression _result;

        public FilterExpressionConversionVisitor()
        {
            this.ErrorsInternal = new List<string>();
        }

        /// <summary>
        /// Call once, after the root has been visited, to take the top tree off the stack; on an
        /// empty stack Stack&lt;T&gt;.Pop throws InvalidOperationException.
        /// </summary>
        public IFilterExpression GetResult()
        {
            return this._conversionStack.Pop();
        }

        /// <summary>
        /// Errors are only recorded here; the visit keeps converting after an error, so several
        /// messages can collect from one filter.
        /// </summary>
        private List<string> ErrorsInternal { get; set; }

        public bool HasErrors
        {
            get
            {
                return this.ErrorsInternal.Count > 0;
            }
        }

        /// <summary>
        /// Builds a new array from the list on each read.
        /// </summary>
        public string[] Errors
        {
            get
            {
                return this.ErrorsInternal.ToArray();
            }
        }

        /// <summary>
        /// The left side is visited and popped before the right side is visited, so the two results
        /// can't be swapped on the stack. For "Price gt 5", visiting Price pushes a property
        /// reference "Price" and it is popped; visiting 5 pushes a literal 5 and it is popped; then
        /// GreaterThan(Price, 5) is pushed.
        /// </summary>
        public override void VisitBinaryOperatorExpression(FilterSyntaxBinaryOperatorExpressionSyntax node)
        {
            this.Visit(node.Left);
            IFilterExpression left = this._conversionStack.Pop();

            this.Visit(node.Right);
            IFilterExpression right = this._conversionStack.Pop();

            OperationFilterExpression result = new OperationFilterExpression();
            result.Operator = this.ConvertOperator(node.Operation);
            result.Left = left;
            result.Right = right;
            this._conversionStack.Push(result);
        }

        private void LogError(string message)
        {
            this.ErrorsInternal.Add(message);
        }

        /// <summary>
        /// Shared by binary and unary operators. A token outside the list logs "unexpected
        /// operator: " with the token name and returns None, and the logged error keeps the helper
        /// from returning a result.
        /// </summary>
        private FilterExpressionOperatorType ConvertOperator(FilterSyntaxTokenType operation)
        {
            switch (operation)
            {
                case FilterSyntaxTokenType.EqToken:
                    return FilterExpressionOperatorType.Equal;
                case FilterSyntaxTokenType.NeToken:
                    return FilterExpressionOperatorType.NotEqual;
                case FilterSyntaxTokenType.LtToken:
                    return FilterExpressionOperatorType.LessThan;
                case FilterSyntaxTokenType.LeToken:
                    return FilterExpressionOperatorType.LessThanOrEqual;
                case FilterSyntaxTokenType.GtToken:
                    return FilterExpressionOperatorType.GreaterThan;
                case FilterSyntaxTokenType.GeToken:
                    return FilterExpressionOperatorType.GreaterThanOrEqual;
                case FilterSyntaxTokenType.AddToken:
                    return FilterExpressionOperatorType.Add;
                case FilterSyntaxTokenType.SubToken:
                    return FilterExpressionOperatorType.Subtract;
                case FilterSyntaxTokenType.MulToken:
                    return FilterExpressionOperatorType.Multiply;
                case FilterSyntaxTokenType.DivToken:
                    return FilterExpressionOperatorType.Divide;
                case FilterSyntaxTokenType.ModToken:
                    return FilterExpressionOperatorType.Modulo;
                case FilterSyntaxTokenType.NotToken:
                    return FilterExpressionOperatorType.Not;
                case FilterSyntaxTokenType.AndToken:
                    return FilterExpressionOperatorType.And;
                case FilterSyntaxTokenType.OrToken:
                    return FilterExpressionOperatorType.Or;
                default:
                    string str = operation.ToString();
                    this.LogError("unexpected operator: " + str);
                    return FilterExpressionOperatorType.None;
            }
        }

        /// <summary>
        /// The identifier's token value becomes the property name as text.
        /// </summary>
        public override void VisitIdentifierExpression(FilterSyntaxIdentifierExpressionSyntax node)
        {
            // this is a field name
            PropertyReferenceFilterExpression result = new PropertyReferenceFilterExpression();
            result.PropertyReference = node.Value.ToString();
            this._conversionStack.Push(result);
        }

        /// <summary>
        /// Both children are cast to PropertyReferenceFilterExpression, so any other kind of
        /// converted node makes the cast throw InvalidCastException. The sub-member name is
        /// appended after a dot. A sub-member that is itself a member expression comes back already
        /// joined, so a chain like a, b, c ends up as "a.b.c".
        /// </summary>
        public override void VisitMemberExpression(FilterSyntaxMemberExpressionSyntax node)
        {
            this.Visit(node.Member);
            PropertyReferenceFilterExpression member = (PropertyReferenceFilterExpression)this._conversionStack.Pop();
            if (node.SubMember != null)
            {
                this.Visit(node.SubMember);
                PropertyReferenceFilterExpression sub = (PropertyReferenceFilterExpression)this._conversionStack.Pop();

                // set the member property to the sub member
                member.PropertyReference += "." + sub.PropertyReference;
            }

            this._conversionStack.Push(member);
        }

        /// <summary>
        /// The function kind is found before any argument is visited. Arguments are then visited
        /// and popped one at a time in source order, so they are added in the order written. When
        /// Arguments is null the function gets no arguments.
        /// </summary>
        public override void VisitMethodCallExpression(FilterSyntaxMethodCallExpressionSyntax node)
        {
            FilterExpressionFunctionType functionType = this.GetFunctionType(node.Method);

            IFilterExpression[] argList = new IFilterExpression[] { };
            FunctionFilterExpression result = new FunctionFilterExpression(functionType, argList);
            result.FunctionType = functionType;

            if (node.Arguments != null)
            {
                foreach (FilterSyntaxExpressionSyntax argument in node.Arguments)
                {
                    this.Visit(argument);
                    IFilterExpression pop = this._conversionStack.Pop();
                    result.FunctionArguments.Add(pop);
                }
            }
            this._conversionStack.Push(result);
        }

        /// <summary>
        /// Only an identifier node can name a function; every other node kind falls to the final
        /// error. The listed tokens map one to one onto function types. Tokens such as substringof,
        /// days, hours, minutes, seconds, fractionalseconds, totaloffsetminutes, mindatetime and
        /// maxdatetime log "unsupported function: " plus the token name and return ToLower. Because
        /// an error is recorded, FilterExpressionParsingHelper returns that message and no Result,
        /// so ToLower never reaches its caller.
        /// </summary>
        private FilterExpressionFunctionType GetFunctionType(FilterSyntaxExpressionSyntax method)
        {
            if (method is FilterSyntaxIdentifierExpressionSyntax)
            {
                FilterSyntaxIdentifierExpressionSyntax funcName = (FilterSyntaxIdentifierExpressionSyntax)method;
                switch (funcName.Token)
                {
                    case FilterSyntaxTokenType.SubStringOfToken:
                        this.LogError("unsupported function: " + funcName.Token.ToString());
                        return FilterExpressionFunctionType.ToLower;
                    case FilterSyntaxTokenType.StartsWithToken:
                        return FilterExpressionFunctionType.StartsWith;
                    case FilterSyntaxTokenType.EndsWithToken:
                        return FilterExpressionFunctionType.EndsWith;
                    case FilterSyntaxTokenType.ReplaceToken:
                        return FilterExpressionFunctionType.Replace;
                    case FilterSyntaxTokenType.LengthToken:
                        return FilterExpressionFunctionType.Length;
                    case FilterSyntaxTokenType.IndexOfToken:
                        return FilterExpressionFunctionType.IndexOf;
                    case FilterSyntaxTokenType.SubstringToken:
                        return FilterExpressionFunctionType.Substring;
                    case FilterSyntaxTokenType.ContainsToken:
                        return FilterExpressionFunctionType.Contains;
                    case FilterSyntaxTokenType.ToLowerToken:
                        return FilterExpressionFunctionType.ToLower;
                    case FilterSyntaxTokenType.ToUpperToken:
                        return FilterExpressionFunctionType.ToUpper;
                    case FilterSyntaxTokenType.TrimToken:
                        return FilterExpressionFunctionType.Trim;
                    case FilterSyntaxTokenType.ConcatToken:
                        return FilterExpressionFunctionType.Concat;
                    case FilterSyntaxTokenType.YearToken:
                        return FilterExpressionFunctionType.Year;
                    case FilterSyntaxTokenType.MonthToken:
                        return FilterExpressionFunctionType.Month;
                    case FilterSyntaxTokenType.DayToken:
                        return FilterExpressionFunctionType.Day;
                    case FilterSyntaxTokenType.DaysToken:
                        this.LogError("unsupported function: " + funcName.Token.ToString());
                        return FilterExpressionFunctionType.ToLower;
                    case FilterSyntaxTokenType.HourToken:
                        return FilterExpressionFunctionType.Hour;
                    case FilterSyntaxTokenType.HoursToken:
                        this.LogError("unsupported function: " + funcName.Token.ToString());
                        return FilterExpressionFunctionType.ToLower;
                    case FilterSyntaxTokenType.MinuteToken:
                        return FilterExpressionFunctionType.Minute;
                    case FilterSyntaxTokenType.MinutesToken:
                        this.LogError("unsupported function: " + funcName.Token.ToString());
                        return FilterExpressionFunctionType.ToLower;
                    case FilterSyntaxTokenType.SecondToken:
                        return FilterExpressionFunctionType.Second;
                    case FilterSyntaxTokenType.SecondsToken:
                        this.LogError("unsupported function: " + funcName.Token.ToString());
                        return FilterExpressionFunctionType.ToLower;
                    case FilterSyntaxTokenType.DateToken:
                        return FilterExpressionFunctionType.Date;
                    case FilterSyntaxTokenType.TimeToken:
                        return FilterExpressionFunctionType.Time;
                    case FilterSyntaxTokenType.RoundToken:
                        return FilterExpressionFunctionType.Round;
                    case FilterSyntaxTokenType.FloorToken:
                        return FilterExpressionFunctionType.Floor;
                    case FilterSyntaxTokenType.CeilingToken:
                        return FilterExpressionFunctionType.Ceiling;
                    case FilterSyntaxTokenType.FractionalSecondsToken:
                        this.LogError("unsupported function: " + funcName.Token.ToString());
                        return FilterExpressionFunctionType.ToLower;
                    case FilterSyntaxTokenType.TotalOffsetMinutesToken:
                        this.LogError("unsupported function: " + funcName.Token.ToString());
                        return FilterExpressionFunctionType.ToLower;
                    case FilterSyntaxTokenType.MinDateTimeToken:
                        this.LogError("unsupported function: " + funcName.Token.ToString());
                        return FilterExpressionFunctionType.ToLower;
                    case FilterSyntaxTokenType.MaxDateTimeToken:
                        this.LogError("unsupported function: " + funcName.Token.ToString());
                        return FilterExpressionFunctionType.ToLower;
                    case FilterSyntaxTokenType.NowToken:
                        return FilterExpressionFunctionType.Now;
                    case FilterSyntaxTokenType.CastToken:
                        return FilterExpressionFunctionType.Cast;
                }
            }
            // Reached for a method node that is not an identifier, or for an identifier token that
            // matches no case above.
            this.LogError("unsupported function type");
            return FilterExpressionFunctionType.ToLower;
        }

        /// <summary>
        /// A null keyword becomes a literal whose value is null.
        /// </summary>
        public override void VisitNullExpression(FilterSyntaxNullExpressionSyntax node)
        {
            LiteralFilterExpression result = new LiteralFilterExpression() { LiteralValue = null };
            this._conversionStack.Push(result);
        }

        /// <summary>
        /// Parentheses are kept in the tree as a Grouping operation with the inner expression in
        /// Left and no Right, so the explicit grouping stays visible to whoever reads the tree.
        /// </summary>
        public override void VisitParenthesisExpression(FilterSyntaxParenthesisExpressionSyntax node)
        {
            OperationFilterExpression result = new OperationFilterExpression() { Operator = FilterExpressionOperatorType.Grouping };
            this.Visit(node.Expression);
            IFilterExpression pop = this._conversionStack.Pop();
            result.Left = pop;
            this._conversionStack.Push(result);
        }

        /// <summary>
        /// All four literal groups store node.Value as it is; the parser decides the runtime type
        /// of the value, and the visitor does no conversion.
        /// </summary>
        public override void VisitPrimitiveValueExpression(FilterSyntaxPrimitiveValueExpressionSyntax node)
        {
            switch (node.ValueType)
            {
                case FilterSyntaxTokenType.DateTimeLiteral:
                case FilterSyntaxTokenType.DateTimeOffsetLiteral:
                case FilterSyntaxTokenType.TimeLiteral:
                    {
                        LiteralFilterExpression result = new LiteralFilterExpression() { LiteralValue = node.Value };
                        this._conversionStack.Push(result);
                    }
                    break;
                case FilterSyntaxTokenType.IntegerLiteral:
                    {
                        LiteralFilterExpression result = new LiteralFilterExpression() { LiteralValue = node.Value };
                        this._conversionStack.Push(result);
                    }
                    break;
                case FilterSyntaxTokenType.FloatingPointLiteral:
                    {
                        LiteralFilterExpression result = new LiteralFilterExpression() { LiteralValue = node.Value };
                        this._conversionStack.Push(result);
                    }
                    break;
                case FilterSyntaxTokenType.StringLiteral:
                    {
                        LiteralFilterExpression result = new LiteralFilterExpression() { LiteralValue = node.Value };
                        this._conversionStack.Push(result);
                    }
                    break;
            }
        }

        /// <summary>
        /// The operand goes in Left and Right is not set; for "not Active" the result is Not with
        /// Left = property reference "Active".
        /// </summary>
        public override void VisitUnaryOperatorExpression(FilterSyntaxUnaryOperatorExpressionSyntax node)
        {
            this.Visit(node.Expression);

            IFilterExpression left = this._conversionStack.Pop();

            OperationFilterExpression result = new OperationFilterExpression();
            result.Operator = this.ConvertOperator(node.Op);
            result.Left = left;
            this._conversionStack.Push(result);
        }
    }

    [DontObfuscateAttribute]
    [DontHideAttribute]
    public class FilterExpressionParsingHelper
    {
        /// <summary>
        /// Parse errors return right away, before any conversion runs. Otherwise the tree is
        /// converted, and any conversion errors are joined with CRLF and returned without a Result.
        /// A Result is set only when both steps report no errors.
        /// </summary>
        public static FilterExpressionParsingResult GetFilterExpression(string filterString)
        {
            FilterExpressionParsingResult result = new FilterExpressionParsingResult();

            FilterSyntaxParser parser = new FilterSyntaxParser();
            FilterSyntaxParseResult parseResult = parser.Parse(filterString);

            if (parseResult.HasErrors)
            {
                result.Errors = parseResult.AllErrorsString;

                return result;
            }

            FilterExpressionConversionVisitor visitor = new FilterExpressionConversionVisitor();
            visitor.Visit(parseResult.Result);

            // Even though the visitor has built a full tree on its stack at this point, any logged
            // error stops the tree from being returned.
            if (visitor.Errors != null && visitor.Errors.Length > 0)
            {
                result.Errors = string.Join("\r\n", visitor.Errors);

                return result;
            }

            // Each visit leaves one net node on the stack, so the single pop yields the root of
            // the converted tree.
            result.Result = visitor.GetResult();

            return result;
        }
    }

    /// <summary>
    /// Returned by GetFilterExpression: on success Result is set and Errors stays unset; on failure
    /// Errors holds the message text and Result is not set.
    /// </summary>
    [DontObfuscateAttribute]
    [DontHideAttribute]
    public class FilterExpressionParsingResult
    {
        public IFilterExpression Result { get; set; }

        public string Errors { get; set; }
    }
}
