/*
 * Keyword values for vertical background position: top, center or bottom.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSBackgroundPositionVerticalType : byte
	{
		Top,
		Center,
		Bottom
	}
}
