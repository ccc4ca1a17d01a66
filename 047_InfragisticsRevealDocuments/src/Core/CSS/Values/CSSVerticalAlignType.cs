/*
 * Vertical alignment keywords, from baseline at zero through text-bottom.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSVerticalAlignType : byte
	{
		Baseline,
		Sub,
		Super,
		Top,
		TextTop,
		Middle,
		Bottom,
		TextBottom
	}
}
