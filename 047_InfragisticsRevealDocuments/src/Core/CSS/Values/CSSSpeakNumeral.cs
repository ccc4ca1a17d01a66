/*
 * Numeral speaking keywords: continuous, or digit by digit.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSSpeakNumeral : byte
	{
		Continuous,
		Digits
	}
}
