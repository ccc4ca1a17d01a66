/*
 * Error codes for the tag nesting and charset problems found while parsing HTML.
 */
namespace Infragistics.Reveal.Documents.Core.Html
{
	internal enum HtmlParseErrorCode
	{
		TagNotClosed,
		TagNotOpened,
		CharsetMismatch,
		EndTagNotRequired,
		EndTagInvalidHere
	}
}
