/*
 * List marker styles: bullets, decimal and roman numbering, and greek, latin, armenian, georgian
 * and alpha letters, with None last.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSListStyleType : byte
	{
		Disc,
		Circle,
		Square,
		Decimal,
		DecimalLeadingZero,
		LowerRoman,
		UpperRoman,
		LowerGreek,
		LowerLatin,
		UpperLatin,
		Armenian,
		Georgian,
		LowerAlpha,
		UpperAlpha,
		None
	}
}
