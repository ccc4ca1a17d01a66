/*
 * Defines three kinds of component value that the stylesheet parser builds: an end-of-input
 * marker, a function call holding its argument values, and a wrapper around a single token. Each
 * can re-emit itself as a token sequence and turn itself into a declaration value object. A
 * function hands its arguments to CSSComponentValueParser and wraps the parsed result with its
 * name.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	internal sealed class EOFComponentValue : ComponentValue
	{
		/// <summary>
		/// Shared singleton; with the constructor private, this is the one instance code here can
		/// create.
		/// </summary>
		public static readonly EOFComponentValue Instance = new EOFComponentValue();

		private EOFComponentValue()
		{
		}

		public override bool IsEOF { get { return true; } }

		public override bool IsToken(TokenType type)
		{
			return false;
		}

		public override object ToDeclarationValue( CSSParseContext context, string originalText )
		{
			return null;
		}

		public override IEnumerable<Token> Tokenize()
		{
			yield break;
		}
	}

	internal class FunctionComponentValue : ComponentValue
	{
		private readonly Token _functionToken;

		public FunctionComponentValue( Token functionToken )
		{
			this.Arguments = new List<ComponentValue>();
			_functionToken = functionToken;
			this.Name = (string)_functionToken.Value;
		}

		public List<ComponentValue> Arguments { get; private set; }
		public string Name { get; private set; }

		public override bool IsToken(TokenType type)
		{
			return false;
		}

		public override object ToDeclarationValue(CSSParseContext context, string originalText)
		{
			CSSComponentValueParser parser = new CSSComponentValueParser(context, this.Arguments, originalText);
			// The whole argument list is parsed as one expression; if that parse gives null, the
			// function yields null rather than a CSSFunction with no argument.
			object argument = parser.ParseExpression();

			if (argument == null)
			{
				return null;
			}

			return new CSSFunction(this.Name, argument);
		}

		public override IEnumerable<Token> Tokenize()
		{
			Token last = _functionToken;
			yield return _functionToken;
			foreach (Token t in this.Arguments.SelectMany(a => a.Tokenize()))
			{
				last = t;
				yield return t;
			}
			// A closing paren is synthesized right after the last emitted token, or after the
			// function token when there are no arguments. For example, a last token at index 10
			// with length 4 gives a paren at 14 with length 1.
			yield return new Token(TokenType.CloseParen, last.StartIndex + last.Length, 1, null);
		}
	}

	internal class PreservedToken : ComponentValue
	{
		private readonly Token _token;

		public PreservedToken( Token token )
		{
			_token = token;
		}

		public override Token GetToken()
		{
			return _token;
		}

		public override bool IsToken(TokenType type)
		{
			return _token.Type == type;
		}

		public override object ToDeclarationValue( CSSParseContext context, string originalText )
		{
			switch ( _token.Type )
			{
				case TokenType.Dimension:
					return new Values.DimensionValue( Convert.ToDouble( _token.Value ), _token.ValueUnit );
				case TokenType.HashId:
				case TokenType.HashUnrestricted:
					return new Values.HashValue( (string)_token.Value );
				case TokenType.Identifier:
				case TokenType.Delimiter:
				case TokenType.Number:
					return _token.Value;
				case TokenType.String:
					return new Values.StringLiteral( (string)_token.Value );
				case TokenType.Percentage:
					return new Values.PercentValue( Convert.ToDouble( _token.Value ) );
				case TokenType.UnicodeRange:
					return new Values.UnicodeRangeValue( (int)_token.Value, _token.EndUnicodeRange );
				// Relative urls are combined with the context's base URI when one is set and
				// combining succeeds; otherwise the raw url text is kept.
				case TokenType.Url:
					string url = (string)_token.Value;
					Uri uri;
					//CSSL-541: If the provided css url is relative to the css file, combine it into a full path
					if (context.BaseUri != null && Uri.TryCreate(context.BaseUri, url, out uri))
						return new Values.UrlValue(uri.OriginalString);
					else
						return new Values.UrlValue(url);
				// Whitespace, punctuation and any other token types have no declaration value.
				default:
					return null;
			}
		}

		public override string ToString()
		{
			if ( _token.Value == null )
			{
				return _token.Type.ToString();
			}

			return _token.Type + ": " + _token.Value;
		}

		public override IEnumerable<Token> Tokenize()
		{
			yield return _token;
		}
	}
}
