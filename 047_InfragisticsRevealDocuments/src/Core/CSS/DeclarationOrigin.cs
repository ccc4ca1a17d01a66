/*
 * Four declaration origins, splitting user agent and author into important and normal.
 */
namespace Infragistics.Reveal.Documents.Core.CSS
{
	internal enum DeclarationOrigin : byte
	{
		ImportantUserAgent,
		ImportantAuthor,
		NormalAuthor,
		NormalUserAgent
	}
}
