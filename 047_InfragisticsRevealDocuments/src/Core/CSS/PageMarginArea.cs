/*
 * Sixteen page margin boxes: five along the top and five along the bottom, each set including its
 * two corners, then three down each side.
 */
namespace Infragistics.Reveal.Documents.Core.CSS
{
	internal enum PageMarginArea : byte
	{
		TopLeftCorner,
		TopLeft,
		TopCenter,
		TopRight,
		TopRightCorner,
		BottomLeftCorner,
		BottomLeft,
		BottomCenter,
		BottomRight,
		BottomRightCorner,
		LeftTop,
		LeftMiddle,
		LeftBottom,
		RightTop,
		RightMiddle,
		RightBottom
	}
}
