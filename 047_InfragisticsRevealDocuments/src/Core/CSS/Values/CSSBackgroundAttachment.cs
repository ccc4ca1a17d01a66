/*
 * Keyword values for background attachment, either scroll or fixed.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSBackgroundAttachment : byte
	{
		Scroll,
		Fixed
	}
}
