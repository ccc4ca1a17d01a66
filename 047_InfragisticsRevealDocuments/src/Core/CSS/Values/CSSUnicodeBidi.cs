/*
 * Bidirectional embedding keywords: normal, embed or bidi override.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSUnicodeBidi : byte
	{
		Normal,
		Embed,
		BidiOverride
	}
}
