/*
 * Case folding choices for names: none, upper or lower.
 */
namespace Infragistics.Reveal.Documents.Core.Sgml
{
	internal enum CaseFolding
	{
		None,
		ToUpper,
		ToLower
	}
}
