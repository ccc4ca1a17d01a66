/*
 * White-space handling keywords: normal, pre, nowrap, pre-wrap and pre-line.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSWhiteSpace : byte
	{
		Normal,
		Pre,
		NoWrap,
		PreWrap,
		PreLine
	}
}
