/*
 * Visibility keywords: visible at zero, hidden or collapse.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSVisibility : byte
	{
		Visible,
		Hidden,
		Collapse
	}
}
