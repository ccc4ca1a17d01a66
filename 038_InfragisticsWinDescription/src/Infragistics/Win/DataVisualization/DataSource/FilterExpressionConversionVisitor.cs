using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Infragistics.Win.DataVisualization.DataSource
{
	/// <summary>
	/// visitor class which converts syntax tree into an expression tree
	/// </summary>
	internal class FilterExpressionConversionVisitor : FilterSyntaxVisitor
	{
		#region Constructor
		/// <summary>
		/// Constructor
		/// </summary>
		public FilterExpressionConversionVisitor()
		{
			// Errors collect across every node visited. Visiting never stops at the first one, so
			// a single parse can report several problems.
			ErrorsInternal = new List<string>();
		}
		#endregion

		#region Public methods
		/// <summary>
		/// Gets the result.
		/// </summary>
		/// <returns>filter expression</returns>
		public IFilterExpression GetResult()
		{
			// Only valid after Visit has run on a root node. Each visit method pushes exactly one
			// node, so a full visit leaves one expression on the stack. Calling this twice, or on
			// an empty stack, throws InvalidOperationException.
			return _conversionStack.Pop();
		}

		/// <summary>
		/// Returns errors encountered during conversion.
		/// </summary>
		private List<string> ErrorsInternal 
		{
			get;
			set;
		}

		/// <summary>
		/// Returns true, if any errors were encountered during conversion.
		/// </summary>
		public bool HasErrors
		{
			get
			{
				// Callers check this before GetResult. A logged error still leaves a placeholder
				// node on the stack, so the tree can be built even when it is not meaningful.
				return this.ErrorsInternal.Count > 0;
			}
		}

		/// <summary>
		/// Returns errors encountered during conversion.
		/// </summary>
		public string[] Errors
		{
			get
			{
				// Returns a copy, so a caller that changes the array does not change the errors
				// the visitor keeps.
				return this.ErrorsInternal.ToArray();
			}
		}
		#endregion

		#region Overrides
		/// <summary>
		/// visits a binary operator expression
		/// </summary>
		/// <param name="node">node to visit</param>
		public override void VisitBinaryOperatorExpression(FilterSyntaxBinaryOperatorExpressionSyntax node)
		{
			// left subtree will be on top of the stack
			Visit(node.Left);
			// Pop straight after visiting each side. If both sides were visited before popping,
			// the pops would come off the stack in reverse order.
			var left = _conversionStack.Pop();

			// now right subtree will be on top of the stack
			Visit(node.Right);
			var right = _conversionStack.Pop();

			// convert to filter expression node
			var converted = new OperationFilterExpression();
			// An unknown token logs an error and yields None. The node is still built so the stack
			// stays balanced.
			converted.Operator = ConvertOperator(node.Operation);
			converted.Left = left;
			converted.Right = right;
			this._conversionStack.Push(converted);
		}
		#endregion

		#region Helper methods
		/// <summary>
		/// logs an error
		/// </summary>
		/// <param name="message">error message</param>
		void LogError(string message)
		{
			this.ErrorsInternal.Add(message);
		}

		/// <summary>
		/// converted an operator token type to a filter expression operator type
		/// </summary>
		/// <param name="operation">operator token type</param>
		/// <returns>converted result</returns>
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
					// Any token not listed here, including one added to the tokenizer later, ends
					// up here. It is reported as an error instead of throwing.
					this.LogError("unexpected operator: " + operation.ToString());
					return FilterExpressionOperatorType.None;
			}
		}

		/// <summary>
		/// visits an identifier expression
		/// </summary>
		/// <param name="node">node to visit</param>
		public override void VisitIdentifierExpression(FilterSyntaxIdentifierExpressionSyntax node)
		{
			// convert to property reference node
			var converted = new PropertyReferenceFilterExpression();
			converted.PropertyReference = node.Value.ToString();
			this._conversionStack.Push(converted);
		}

		/// <summary>
		/// visits a member expression
		/// </summary>
		/// <param name="node">node to visit</param>
		public override void VisitMemberExpression(FilterSyntaxMemberExpressionSyntax node)
		{
			// parent object
			this.Visit(node.Member);
			// The cast assumes Member and SubMember convert to property references, such as
			// identifiers or nested members. Any other node here throws InvalidCastException.
			var member = (PropertyReferenceFilterExpression)this._conversionStack.Pop();

			if (node.SubMember != null)
			{
				this.Visit(node.SubMember);
				var subMember = (PropertyReferenceFilterExpression)this._conversionStack.Pop();
				// Nested members flatten into one dotted path. For example a.b.c becomes the
				// single reference "a.b.c", not a chain of nodes.
				member.PropertyReference += "." + subMember.PropertyReference;
			}
			this._conversionStack.Push(member);
		}

		/// <summary>
		/// visits a method call expression
		/// </summary>
		/// <param name="node">node to visit</param>
		public override void VisitMethodCallExpression(FilterSyntaxMethodCallExpressionSyntax node)
		{
			// get function type
			var functionType = GetFunctionType(node.Method);

			// convert arguments
			var converted = new FunctionFilterExpression(functionType, new IFilterExpression[0]);
			// Arguments are visited, popped and appended in source order, so argument positions
			// match what was written. A null argument list gives a call with no arguments.
			converted.FunctionType = functionType;
			
			if (node.Arguments != null)
			{
				foreach (var argument in node.Arguments)
				{
					Visit(argument);
					var convertedArgument = this._conversionStack.Pop();
					converted.FunctionArguments.Add(convertedArgument);
				}
			}
			this._conversionStack.Push(converted);
		}

		/// <summary>
		/// returns the function type
		/// </summary>
		/// <param name="method">method expression to evaluate</param>
		/// <returns>function type</returns>
		private FilterExpressionFunctionType GetFunctionType(FilterSyntaxExpressionSyntax method)
		{
			if (method is FilterSyntaxIdentifierExpressionSyntax)
			{
				var identifier = (FilterSyntaxIdentifierExpressionSyntax)method;
				switch (identifier.Token)
				{
					// external methods
					case FilterSyntaxTokenType.SubStringOfToken:
						// no support for a separate substring operator in our function model
						this.LogError("unsupported function: " + identifier.Token);
						// Unsupported functions log an error and still return a placeholder type.
						// This keeps the conversion going so all errors get gathered. The
						// placeholder is never used, because GetFilterExpression drops the result
						// when errors exist.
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
						// no support for a days function
						this.LogError("unsupported function: " + identifier.Token);
						return FilterExpressionFunctionType.ToLower;
					case FilterSyntaxTokenType.HourToken:
						return FilterExpressionFunctionType.Hour;
					case FilterSyntaxTokenType.HoursToken:
						// no support for a hours function
						this.LogError("unsupported function: " + identifier.Token);
						return FilterExpressionFunctionType.ToLower;
					case FilterSyntaxTokenType.MinuteToken:
						return FilterExpressionFunctionType.Minute;
					case FilterSyntaxTokenType.MinutesToken:
						// no support for a minutes function
						this.LogError("unsupported function: " + identifier.Token);
						return FilterExpressionFunctionType.ToLower;
					case FilterSyntaxTokenType.SecondToken:
						return FilterExpressionFunctionType.Second;
					case FilterSyntaxTokenType.SecondsToken:
						// no support for a seconds function
						this.LogError("unsupported function: " + identifier.Token);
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
						this.LogError("unsupported function: " + identifier.Token);
						return FilterExpressionFunctionType.ToLower;
					case FilterSyntaxTokenType.TotalOffsetMinutesToken:
						this.LogError("unsupported function: " + identifier.Token);
						return FilterExpressionFunctionType.ToLower;
					case FilterSyntaxTokenType.MinDateTimeToken:
						this.LogError("unsupported function: " + identifier.Token);
						return FilterExpressionFunctionType.ToLower;
					case FilterSyntaxTokenType.MaxDateTimeToken:
						this.LogError("unsupported function: " + identifier.Token);
						return FilterExpressionFunctionType.ToLower;
					case FilterSyntaxTokenType.NowToken:
						return FilterExpressionFunctionType.Now;
					case FilterSyntaxTokenType.CastToken:
						return FilterExpressionFunctionType.Cast;
				}
			}

			// if we got here, we don't know about the function
			this.LogError("unsupported function type");
			// Reached for any non-identifier method expression, or for an identifier whose token
			// is not in the switch.
			return FilterExpressionFunctionType.ToLower;
		}

		/// <summary>
		/// visits a null expression
		/// </summary>
		/// <param name="node">node to visit</param>
		public override void VisitNullExpression(FilterSyntaxNullExpressionSyntax node)
		{
			// convert it to a literal filter expression
			var converted = new LiteralFilterExpression();
			// A null literal is stored as a literal node with a null value. It is not left out of
			// the tree.
			converted.LiteralValue = null;
			this._conversionStack.Push(converted);
		}

		/// <summary>
		/// visits a parenthesis expression
		/// </summary>
		/// <param name="node">node to visit</param>
		public override void VisitParenthesisExpression(FilterSyntaxParenthesisExpressionSyntax node)
		{
			// Parentheses are kept as an explicit Grouping node with only Left set. This preserves
			// the grouping the user wrote.
			var grouping = new OperationFilterExpression();
			grouping.Operator = FilterExpressionOperatorType.Grouping;
			Visit(node.Expression);
			var groupExpression = this._conversionStack.Pop();
			grouping.Left = groupExpression;
			this._conversionStack.Push(grouping);
		}

		/// <summary>
		/// visits a primative value expression
		/// </summary>
		/// <param name="node">node to visit</param>
		public override void VisitPrimitiveValueExpression(FilterSyntaxPrimitiveValueExpressionSyntax node)
		{
			// A value type that is not listed pushes nothing. The caller that pops next would then
			// take the wrong node, or throw on an empty stack.
			switch (node.ValueType)
			{
				case FilterSyntaxTokenType.DateTimeLiteral:
				case FilterSyntaxTokenType.DateTimeOffsetLiteral:
				case FilterSyntaxTokenType.TimeLiteral:
					// convert to a literal filter expression
					var literalExpression = new LiteralFilterExpression();
					literalExpression.LiteralValue = node.Value;
					this._conversionStack.Push(literalExpression);
					break;
				case FilterSyntaxTokenType.IntegerLiteral:
					// convert to a literal filter expression
					var integerLiteralExpression = new LiteralFilterExpression();
					integerLiteralExpression.LiteralValue = node.Value;
					this._conversionStack.Push(integerLiteralExpression);
					break;
				case FilterSyntaxTokenType.FloatingPointLiteral:
					// convert to a literal filter expression
					var floatingPointLiteralExpression = new LiteralFilterExpression();
					floatingPointLiteralExpression.LiteralValue = node.Value;
					this._conversionStack.Push(floatingPointLiteralExpression);
					break;
				case FilterSyntaxTokenType.StringLiteral:
					// convert to a literal filter expression
					var stringLiteralExpression = new LiteralFilterExpression();
					stringLiteralExpression.LiteralValue = node.Value;
					this._conversionStack.Push(stringLiteralExpression);
					break;
			}
		}

		/// <summary>
		/// visits a unary operator expression
		/// </summary>
		/// <param name="node">node to visit</param>
		public override void VisitUnaryOperatorExpression(FilterSyntaxUnaryOperatorExpressionSyntax node)
		{
			Visit(node.Expression);
			var expression = this._conversionStack.Pop();
			var unary = new OperationFilterExpression();
			// The operator is stored on Left, with Right left unset, the same shape used for
			// Grouping.
			unary.Operator = ConvertOperator(node.Op);
			unary.Left = expression;
			this._conversionStack.Push(unary);
		}

		/// <summary>
		/// variable for storing parser results and transient conversion state
		/// </summary>
		private IFilterExpression _result;
		private Stack<IFilterExpression> _conversionStack = new Stack<IFilterExpression>();
		#endregion

		StringBuilder _sb = new StringBuilder();
	}
}
