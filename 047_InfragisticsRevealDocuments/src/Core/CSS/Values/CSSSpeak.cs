/*
 * Speech rendering keywords: normal, none or spell-out.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSSpeak : byte
	{
		Normal,
		None,
		SpellOut
	}
}
