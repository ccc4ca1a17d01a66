/*
 * How a content model group combines its members: none, and, or, or sequence.
 */
namespace Infragistics.Reveal.Documents.Core.Sgml
{
	internal enum GroupType
	{
		None,
		And,
		Or,
		Sequence
	}
}
