/*
 * Keyword content values, normal or none, with Normal at zero.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSContentType : byte
	{
		Normal,
		None
	}
}
