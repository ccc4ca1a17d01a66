namespace Infragistics.Reveal.Controls.Maps
{
	/// <summary>
	/// Describes the imagery styles that are available from Bing Maps.
	/// </summary>
	[System.Runtime.CompilerServices.HybridJavaWidget]
	[System.Runtime.CompilerServices.TSWidget]
	[System.Runtime.CompilerServices.DontHide]
	public enum BingMapsImageryStyle
	{
		/// <summary>
		/// Only the aerial imagery requested from Bing 
		/// will be displayed. Labels and lines (such 
		/// as roads and borders) will not be included 
		/// on the background image.
		/// </summary>
		Aerial = 0,

		/// <summary>
		/// The aerial imagery requested from Bing along 
		/// with labels and lines (such as roads and borders) 
		/// will be displayed.
		/// </summary>
		AerialWithLabels,

		/// <summary>
		/// Visual representation of road networks from
		/// Bing Maps.
		/// </summary>
		Road,

		/// <summary>
		/// Imagery style that is optimized for overlaying 
		/// vector and raster data from Bing Maps. This style is 
		/// similar to the street-level map data but contains 
		/// only a minimum amount of information on its 
		/// background.
		/// </summary>
		CanvasDark,

		/// <summary>
		/// Imagery style that is optimized for overlaying 
		/// vector and raster data from Bing Maps. This style is 
		/// similar to the street-level map data but contains 
		/// only a minimum amount of information on its 
		/// background.
		/// </summary>
		CanvasLight,

		/// <summary>
		/// Imagery style that is optimized for overlaying 
		/// vector and raster data from Bing Maps. This style is 
		/// similar to the street-level map data but contains 
		/// only a minimum amount of information on its background.
		/// </summary>
		CanvasGray
	}
}
