/*
 * Names the two operators used in CSS values: argument separator and fraction.
 */
namespace Infragistics.Reveal.Documents.Core.CSS
{
	internal enum CSSOperator : byte
	{
		ArgumentSeparator,
		Fraction
	}
}
