/*
 * Font style keywords: normal at zero, italic or oblique.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSFontStyle : byte
	{
		Normal,
		Italic,
		Oblique
	}
}
