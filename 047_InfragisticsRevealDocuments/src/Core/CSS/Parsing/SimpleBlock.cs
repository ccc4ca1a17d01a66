/*
 * Represents a bracketed group of component values whose kind comes from its opening token. A
 * block can be re-emitted as tokens or, if it is a brace block, parsed into style declarations.
 */
using Infragistics.Reveal.Documents.Core.CSS.Declarations;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	internal class SimpleBlock : ComponentValue
	{
		private readonly Token					_openToken;

		public SimpleBlock( Token openToken )
		{
			_openToken = openToken;
			this.Type = CSSUtilities.GetBlockType( _openToken.Type );
			this.Values = new List< ComponentValue >();
		}

		public SimpleBlockType Type { get; private set; }
		public List< ComponentValue > Values { get; private set; }

		public override bool IsToken(TokenType type)
		{
			return false;
		}

		public override object ToDeclarationValue(CSSParseContext context, string originalText)
		{
			return null;
		}

		public override IEnumerable<Token> Tokenize()
		{
			Token last = _openToken;
			yield return _openToken;
			foreach (Token t in this.Values.SelectMany(v => v.Tokenize()))
			{
				last = t;
				yield return t;
			}
			TokenType endType = CSSUtilities.GetBlockEndType(_openToken.Type);
			// The closing token is synthesized just past the last emitted token and matches the
			// opening token's kind. The parser ends a block on its close token without keeping
			// that token.
			yield return new Token(endType, last.StartIndex + last.Length, 1, null);
		}

		public void ToCSSStyleDeclarationBlock(CSSParseContext context, StyleDeclarationBlock declarationBlock, string originalText)
		{
			// Only brace blocks hold declarations; any other block leaves the target unchanged.
			if (this.Type != SimpleBlockType.Brace)
				return;

			CSSComponentValueParser parser = new CSSComponentValueParser(context, this.Values, originalText);
			parser.ParseDeclarationBlock(declarationBlock);
		}
	}
}
