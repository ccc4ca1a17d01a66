/*
 * Rule kinds stored as ushort starting at 1; numbering jumps from Page at 6 to Margin at 9.
 */
namespace Infragistics.Reveal.Documents.Core.CSS
{
	internal enum RuleType : ushort
	{
		Style = 1,
		Charset,
		Import,
		Media,
		FontFace,
		Page,
		Margin = 9,
		Namespace,
		Declaration
	}
}
