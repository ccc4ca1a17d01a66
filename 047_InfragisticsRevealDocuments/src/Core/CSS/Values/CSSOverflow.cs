/*
 * Overflow keywords: visible at zero, hidden, scroll or auto.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSOverflow : byte
	{
		Visible,
		Hidden,
		Scroll,
		Auto
	}
}
