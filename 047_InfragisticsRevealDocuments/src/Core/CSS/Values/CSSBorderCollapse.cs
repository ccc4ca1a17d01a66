/*
 * Keyword for the table border model, either separate or collapse.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSBorderCollapse : byte
	{
		Separate,
		Collapse
	}
}
