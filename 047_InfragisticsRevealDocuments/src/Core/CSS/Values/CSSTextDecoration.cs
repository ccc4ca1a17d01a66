/*
 * Text decoration bit flags that can be combined; for example, Underline with LineThrough gives
 * 0x5.
 */
using System;

namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	[Flags]
	internal enum CSSTextDecoration : byte
	{
		None = 0,
		Underline = 0x1,
		Overline = 0x2,
		LineThrough = 0x4,
		Blink = 0x8
	}
}
