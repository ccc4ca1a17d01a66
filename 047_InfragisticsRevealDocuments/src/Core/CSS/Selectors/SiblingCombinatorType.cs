/*
 * Whether a sibling combinator is the direct or the general kind.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
	internal enum SiblingCombinatorType : byte
	{
		Direct,
		General
	}
}
