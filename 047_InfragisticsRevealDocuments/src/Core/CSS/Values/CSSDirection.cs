/*
 * Text direction: left-to-right at zero, or right-to-left.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSDirection : byte
	{
		Ltr,
		Rtl
	}
}
