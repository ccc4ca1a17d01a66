/*
 * Marker styles for rich text lists: bullets, and decimal, alphabetic and roman numbering.
 */
using System;
#region Usings
#endregion


namespace Infragistics
{
	public enum RichTextListStyle
	{
		Disc,
		Circle,
		Square,
		Decimal,
		LowerAlpha,
		UpperAlpha,
		LowerRoman,
		UpperRoman
	}

}
