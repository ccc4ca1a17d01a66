/*
 * Empty-cells keyword values: Show at zero, or Hide.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSEmptyCells : byte
	{
		Show,
		Hide
	}
}
