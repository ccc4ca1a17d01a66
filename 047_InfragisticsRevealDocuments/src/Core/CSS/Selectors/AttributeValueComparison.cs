/*
 * Ways an attribute selector compares values, from presence only to substring containment.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
	internal enum AttributeValueComparison : byte
	{
		AnyValue,
		EqualsValue,
		ContainsSpaceSeparatedValue,
		EqualsValueOrStartsWithValueDash,
		StartsWithValue,
		EndsWithValue,
		ContainsValue
	}
}
