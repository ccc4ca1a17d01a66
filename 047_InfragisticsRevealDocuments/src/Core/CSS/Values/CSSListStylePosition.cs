/*
 * List marker position keywords: outside at zero, or inside.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSListStylePosition : byte
	{
		Outside,
		Inside
	}
}
