/*
 * Kinds of simple block by delimiter: brace, bracket or parenthesis.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	internal enum SimpleBlockType : byte
	{
		Brace,
		Bracket,
		Paren
	}
}
