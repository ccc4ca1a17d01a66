/*
 * Selector pseudo-elements; unlike the sibling enums, this one keeps the default int underlying
 * type.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
	internal enum PseudoElementType
	{
		FirstLine,
		FirstLetter,
		Before,
		After,
		Selection
	}
}
