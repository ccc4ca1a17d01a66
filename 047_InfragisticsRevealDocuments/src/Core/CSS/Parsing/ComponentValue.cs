/*
 * Base type for parsed CSS component values, plus a tokenizer that turns a list of them back into
 * one token stream. The tokenizer joins each value's Tokenize output in list order and hands
 * tokens out one per ConsumeToken call.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	internal abstract class ComponentValue
	{
		/// <summary>
		/// Subclasses that do not stand for a single token keep this default, so their token value
		/// is the EOF token's value.
		/// </summary>
		public virtual Token GetToken()
		{
			return Token.EOFToken;
		}

		private Object GetTokenValue()
		{
			return this.GetToken().Value;
		}

		/// <summary>
		/// The "as" cast gives null when the value is not a T, so the delimiter and identifier
		/// checks return false instead of throwing.
		/// </summary>
		public T GetTokenValue<T>() where T : class
		{
			return this.GetTokenValue() as T;
		}

		public Boolean IsDelimiter(String value)
		{
			return this.IsToken(TokenType.Delimiter) && this.GetTokenValue<String>() == value;
		}

		public Boolean IsIdentifierCaseInsensitive(String value)
		{
			return this.IsToken(TokenType.Identifier) && String.Equals(this.GetTokenValue<String>(), value, StringUtilities.StringComparisonInvariantCultureIgnoreCase);
		}

		public abstract Boolean IsToken(TokenType type);
		public virtual Boolean IsEOF => false;
		public abstract Object ToDeclarationValue(CSSParseContext context, String originalText);
		public abstract IEnumerable<Token> Tokenize();
	}

	internal class ComponentValueTokenizer : ITokenizer
	{
		private readonly IEnumerator<Token> _tokenEnumerable;
		private readonly List<ComponentValue> _values;

		public ComponentValueTokenizer(List<ComponentValue> values)
		{
			this._values = values;
			// SelectMany is deferred, so each value's Tokenize runs only when ConsumeToken reaches
			// it.
			this._tokenEnumerable = this._values.SelectMany(v => v.Tokenize()).GetEnumerator();
		}

		public Token ConsumeToken()
		{
			if (this._tokenEnumerable.MoveNext())
			{
				return this._tokenEnumerable.Current;
			}

			// Once the stream is used up, this and every later call return the EOF token instead
			// of throwing.
			return Token.EOFToken;
		}
	}
}
