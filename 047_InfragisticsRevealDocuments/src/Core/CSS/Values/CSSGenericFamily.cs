/*
 * The five generic font families, from serif through monospace.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSGenericFamily : byte
	{
		Serif,
		SansSerif,
		Cursive,
		Fantasy,
		Monospace
	}
}
