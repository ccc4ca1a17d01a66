/*
 * Table layout algorithm keywords: auto at zero, or fixed.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSTableLayout : byte
	{
		Auto,
		Fixed
	}
}
