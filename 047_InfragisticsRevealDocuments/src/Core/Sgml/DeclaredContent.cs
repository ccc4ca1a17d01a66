/*
 * Declared element content kinds: Default at zero, then CDATA, RCDATA or EMPTY.
 */
namespace Infragistics.Reveal.Documents.Core.Sgml
{
	internal enum DeclaredContent
	{
		Default,
		CDATA,
		RCDATA,
		EMPTY
	}
}
