/*
 * The prefix on a whole media query: none, only or not.
 */
namespace Infragistics.Reveal.Documents.Core.CSS
{
	internal enum MediaQueryQualifier : byte
	{
		None,
		Only,
		Not
	}
}
