/*
 * Background repeat modes: both axes, X only, Y only, or none.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSBackgroundRepeat : byte
	{
		Repeat,
		RepeatX,
		RepeatY,
		NoRepeat
	}
}
