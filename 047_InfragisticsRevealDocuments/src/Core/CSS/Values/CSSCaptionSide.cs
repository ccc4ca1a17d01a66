/*
 * The side of a table that its caption sits on: top or bottom.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSCaptionSide : byte
	{
		Top,
		Bottom
	}
}
