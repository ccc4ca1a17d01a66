/*
 * Horizontal placement of an image: center, left or right.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum ImageHorizontalAlignment
	{
		Center,
		Left,
		Right
	}

}
