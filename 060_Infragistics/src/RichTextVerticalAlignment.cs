/*
 * Vertical alignment options for rich text: top, middle and bottom.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum RichTextVerticalAlignment
	{
		Top,
		Middle,
		Bottom
	}

}
