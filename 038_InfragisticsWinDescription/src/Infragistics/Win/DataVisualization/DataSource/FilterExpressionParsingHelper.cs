using System.Linq;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.DataVisualization.DataSource
{
	/// <summary>
	/// Helper for parsing filter strings into filter expressions.
	/// </summary>
	[DontObfuscate]
	[DontHide]
	public class FilterExpressionParsingHelper
	{
		/// <summary>
		/// Parses a filter string and returns a filter expression.
		/// </summary>
		/// <param name="filterString">the filter string to parse.</param>
		/// <returns>the resulting filter expression if parsing succeeded.</returns>
		public static FilterExpressionParsingResult GetFilterExpression(string filterString)
		{
			FilterExpressionParsingResult result = new FilterExpressionParsingResult();

			// parse the query string
			var parser = new FilterSyntaxParser();
			var parseResult = parser.Parse(filterString);
			if (parseResult.HasErrors)
			{
				// When syntax errors occur, conversion is skipped and Result stays null. Callers
				// should check Errors first.
				result.Errors = parseResult.AllErrorsString;
				return result;
			}

			// convert the syntax tree into an expression tree
			var converter = new Infragistics.Win.DataVisualization.DataSource.FilterExpressionConversionVisitor();
			converter.Visit(parseResult.Result);
			// On conversion errors, Result is deliberately left null so a tree holding placeholder
			// nodes is never handed back. The messages are joined with CRLF, one per line.
			if (converter.Errors != null && converter.Errors.Length > 0)
			{
				result.Errors = string.Join("\r\n", converter.Errors);
				return result;
			}
			else
			{
				result.Result = converter.GetResult();
				return result;
			}
		}
	}

	/// <summary>
	/// Result of a filter string parse.
	/// </summary>
	public class FilterExpressionParsingResult
	{
		/// <summary>
		/// Gets or sets the resulting filter expression if successfully parsed.
		/// </summary>
		public IFilterExpression Result { get; set; }

		/// <summary>
		/// Gets parse errors.
		/// </summary>
		public string Errors { get; set; }
	}
}
