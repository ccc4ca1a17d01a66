/*
 * Punctuation speaking keywords: none or code.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSSpeakPunctuation : byte
	{
		None,
		Code
	}
}
