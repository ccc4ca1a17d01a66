/*
 * Named border widths, ordered Thin, Medium, Thick, with Thin at zero.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSBorderWidthType : byte
	{
		Thin,
		Medium,
		Thick
	}
}
