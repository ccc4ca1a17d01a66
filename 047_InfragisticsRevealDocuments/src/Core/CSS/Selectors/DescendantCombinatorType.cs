/*
 * Whether a descendant combinator is the direct or the general kind.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
	internal enum DescendantCombinatorType : byte
	{
		Direct,
		General
	}
}
