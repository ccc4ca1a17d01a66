/*
 * Token kinds for the CSS tokenizer, with EOF at zero. They cover names, strings, URLs, numeric
 * forms, attribute-match operators, punctuation, and the opening and closing bracket, paren and
 * brace pairs.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	internal enum TokenType : byte
	{
		EOF,
		Identifier,
		Function,
		AtKeyword,
		HashUnrestricted,
		HashId,
		String,
		BadString,
		Url,
		BadUrl,
		Delimiter,
		Number,
		Percentage,
		Dimension,
		UnicodeRange,
		IncludeMatch,
		DashMatch,
		PrefixMatch,
		SuffixMatch,
		SubStringMatch,
		Column,
		Whitespace,
		CDO,
		CDC,
		Colon,
		Semicolon,
		Comma,
		OpenBracket,
		CloseBracket,
		OpenParen,
		CloseParen,
		OpenBrace,
		CloseBrace
	}
}
