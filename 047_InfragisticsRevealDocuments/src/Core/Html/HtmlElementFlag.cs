/*
 * Combinable element flags; CData holds bit 0 and Empty bit 1, despite the order they are declared
 * in.
 */
using System;

namespace Infragistics.Reveal.Documents.Core.Html
{
	[Flags]
	internal enum HtmlElementFlag : byte
	{
		Empty = 0x2,
		CData = 0x1,
		Closed = 0x4,
		CanOverlap = 0x8
	}
}
