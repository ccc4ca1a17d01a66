/*
 * Vertical placement of an image: center, top or bottom.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum ImageVerticalAlignment
	{
		Center,
		Top,
		Bottom
	}

}
