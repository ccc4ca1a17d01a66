/*
 * How often a content model item may occur: exactly once, optional, any number of times, or at
 * least once.
 */
namespace Infragistics.Reveal.Documents.Core.Sgml
{
	internal enum Occurrence
	{
		Required,
		Optional,
		ZeroOrMore,
		OneOrMore
	}
}
