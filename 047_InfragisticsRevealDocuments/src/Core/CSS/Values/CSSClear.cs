/*
 * Which floats an element clears: none, left, right or both.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSClear : byte
	{
		None,
		Left,
		Right,
		Both
	}
}
