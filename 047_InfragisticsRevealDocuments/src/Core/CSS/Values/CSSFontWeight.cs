/*
 * Font weight keywords, the relative steps, and the nine numeric weights from 100 through 900.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSFontWeight : byte
	{
		Normal,
		Bold,
		Bolder,
		Lighter,
		Value100,
		Value200,
		Value300,
		Value400,
		Value500,
		Value600,
		Value700,
		Value800,
		Value900
	}
}
