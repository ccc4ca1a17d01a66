/*
 * Keyword values for horizontal background position: left, center or right.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSBackgroundPositionHorizontalType : byte
	{
		Left,
		Center,
		Right
	}
}
