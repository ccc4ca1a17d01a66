/*
 * Border line styles, with None as the zero default member.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSBorderStyle : byte
	{
		None,
		Hidden,
		Dotted,
		Dashed,
		Solid,
		Double,
		Groove,
		Ridge,
		Inset,
		Outset
	}
}
