/*
 * Absolute font size keywords, ordered from smallest to largest starting at XXSmall.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSAbsoluteSize : byte
	{
		XXSmall,
		XSmall,
		Small,
		Medium,
		Large,
		XLarge,
		XXLarge
	}
}
