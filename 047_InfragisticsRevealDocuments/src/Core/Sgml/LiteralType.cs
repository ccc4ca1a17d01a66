/*
 * Literal kinds: CDATA, SDATA or processing instruction.
 */
namespace Infragistics.Reveal.Documents.Core.Sgml
{
	internal enum LiteralType
	{
		CDATA,
		SDATA,
		PI
	}
}
