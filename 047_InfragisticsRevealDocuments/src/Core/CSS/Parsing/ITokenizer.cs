/*
 * Contract for a token source that hands back one Token for each ConsumeToken call.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	internal interface ITokenizer
	{
		Token ConsumeToken();
	}
}
