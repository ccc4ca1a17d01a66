/*
 * Node kinds in the HTML tree: document, element, comment or text.
 */
namespace Infragistics.Reveal.Documents.Core.Html
{
	internal enum HtmlNodeType : byte
	{
		Document,
		Element,
		Comment,
		Text
	}
}
