/*
 * Watermark placement: one of four corners, the middle, or tiled over the area.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPWatermarkLocation
	{
		BottomRight,
		BottomLeft,
		Middle,
		TopLeft,
		TopRight,
		Tile
	}

}
