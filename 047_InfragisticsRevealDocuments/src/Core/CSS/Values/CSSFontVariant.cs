/*
 * Font variant keywords: normal at zero, or small caps.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSFontVariant : byte
	{
		Normal,
		SmallCaps
	}
}
