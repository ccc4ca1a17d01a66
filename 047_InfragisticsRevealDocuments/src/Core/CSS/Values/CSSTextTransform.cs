/*
 * Text case transforms: none, capitalize, uppercase or lowercase.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSTextTransform : byte
	{
		None,
		Capitalize,
		Uppercase,
		Lowercase
	}
}
