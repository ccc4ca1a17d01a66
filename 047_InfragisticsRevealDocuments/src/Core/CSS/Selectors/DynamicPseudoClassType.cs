/*
 * Dynamic pseudo-classes for link history and user interaction state.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
	internal enum DynamicPseudoClassType : byte
	{
		Link,
		Visited,
		Hover,
		Active,
		Focus
	}
}
