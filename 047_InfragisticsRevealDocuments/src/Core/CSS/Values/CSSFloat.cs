/*
 * Float keyword values: none at zero, left or right.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSFloat : byte
	{
		None,
		Left,
		Right
	}
}
