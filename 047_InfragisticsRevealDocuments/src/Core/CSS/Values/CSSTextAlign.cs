/*
 * Text alignment values, where the zero member means alignment is taken from the text direction.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSTextAlign : byte
	{
		DetectFromDirection,
		Left,
		Right,
		Center,
		Justify
	}
}
