/*
 * Page break keywords: auto at zero, always, avoid, left or right.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSPageBreak : byte
	{
		Auto,
		Always,
		Avoid,
		Left,
		Right
	}
}
