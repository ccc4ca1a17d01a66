/*
 * States of the SGML reader, from Initial through Eof.
 */
namespace Infragistics.Reveal.Documents.Core.Sgml
{
	internal enum State
	{
		Initial,
		Markup,
		EndTag,
		Attr,
		AttrValue,
		Text,
		PartialTag,
		AutoClose,
		CData,
		PartialText,
		PseudoStartTag,
		Eof
	}
}
