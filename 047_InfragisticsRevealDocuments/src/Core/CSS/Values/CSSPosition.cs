/*
 * Positioning schemes: static at zero, relative, absolute or fixed.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSPosition : byte
	{
		Static,
		Relative,
		Absolute,
		Fixed
	}
}
