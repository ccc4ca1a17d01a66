/*
 * Structural pseudo-classes: root, the four nth forms, the first, last and only variants, and
 * empty.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
	internal enum StructuralPseudoClassType : byte
	{
		Root,
		NthChild,
		NthLastChild,
		NthOfType,
		NthLastOfType,
		FirstChild,
		LastChild,
		FirstOfType,
		LastOfType,
		OnlyChild,
		OnlyOfType,
		Empty
	}
}
