/*
 * Page pseudo-classes for selecting left, right, first or blank pages.
 */
namespace Infragistics.Reveal.Documents.Core.CSS
{
	internal enum PagePseudoClass : byte
	{
		Left,
		Right,
		First,
		Blank
	}
}
