/*
 * Quote keywords for generated content: open, close, and their no- forms.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSContentQuoteType : byte
	{
		OpenQuote,
		CloseQuote,
		NoOpenQuote,
		NoCloseQuote
	}
}
