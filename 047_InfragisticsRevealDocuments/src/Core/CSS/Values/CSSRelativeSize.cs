/*
 * Relative font size keywords, one step larger or smaller.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSRelativeSize : byte
	{
		Larger,
		Smaller
	}
}
