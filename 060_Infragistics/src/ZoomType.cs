/*
 * Which axes zooming may scale: none, both, horizontal only or vertical only.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum ZoomType
	{
		None,
		Both,
		HorizontalOnly,
		VerticalOnly
	}

}
