namespace Infragistics.Reveal.Controls.Maps
{
	/// <summary>
	/// Determines the XamGeographicMap's behavior when tiling the map's background imagery.
	/// </summary>
	/// <remarks>
	/// You can use the XamGeographicMap.BackgroundTilingMode property to restrict the 
	/// XamGeographicMap's tiling behavior. 
	/// <div class="note"><b>Note:</b> The XamGeographicMap only uses background tiling when 
	/// using a XamGeographicMap.BackgroundImagery that shows available background 
	/// imagery as map cell images, such as BingMapsImagery. This is irrespective of whether 
	/// tile images are visible.</div>
	/// <para/>
	/// Background tiling is a procedure by which the XamGeographicMap will display multiple 
	/// copies of the available background imagery when the current geographic extents exceed 
	/// the bounds of the background imagery. 
	/// <para/>
	/// For example, BingMapsImagery is available only for the span of latitude values between 
	/// -180 and 180 and the span of longitude values between 0 and 360. At the default map extents 
	/// of longitude -180 to 180 and latitude -90 to 90, XamGeographicMap will naturally display 
	/// a 1:1 ratio of BingMapsImagery since the span of both extents match those of 
	/// BingMapsImagery. However, if the user pans right to extents of longitude 0 to 360 and the 
	/// same latitude range, then BingMapsImagery will be displayed twice since this range is 
	/// twice as wide as BingMapsImagery.
	/// <para/>
	/// To restrict XamGeographicMap from tiling the background imagery, define one of the 
	/// MapBackgroundTilingMode enumeration values in XamGeographicMap.BackgroundTilingMode.
	/// </remarks>
	/// <seealso cref="XamGeographicMap.BackgroundImagery">GeographicMapImagery.BackgroundImagery Property</seealso>
	/// <seealso cref="XamGeographicMap.BackgroundTilingMode">XamGeographicMap.BackgroundTilingMode Property</seealso>
	/// <seealso cref="XamGeographicMap.AutoRefreshOnPanning">XamGeographicMap.AutoRefreshOnPanning Property</seealso>
	[System.Runtime.CompilerServices.DontHide]
	[System.Runtime.CompilerServices.XamWidget]
	[System.Runtime.CompilerServices.TSWidget]
	[System.Runtime.CompilerServices.HybridJavaWidget]
	[System.Runtime.CompilerServices.WFWidget]
	public enum MapBackgroundTilingMode
	{
		/// <summary>
		/// The XamGeographicMap determines its background tiling behavior automatically 
		/// based on the geographic extents.
		/// </summary>
		/// <remarks>
		/// A XamGeographicMap will use <strong>Auto</strong> mode when its 
		/// XamGeographicMap.BackgroundTilingMode property is set to that value. 
		/// <para/>
		/// In this background tiling mode, the map will tile its background imagery when the 
		/// provided imagery can be repeated to extend across the entirety of the map's extents. 
		/// <para/>
		/// For example, BingMapsImagery is available only for the span of latitude values 
		/// between -180 and 180 and the span of longitude values between 0 and 360. 
		/// <para/>
		/// At the default map extents of longitude -180 to 180 and latitude -90 to 90, XamGeographicMap 
		/// will naturally display a 1:1 ratio of BingMapsImagery since the span of both extents match 
		/// those of BingMapsImagery. However, if the user pans right such that the current extents are 
		/// longitude 0 to 360 and the same latitude range, then BingMapsImagery will be displayed twice 
		/// since this range is twice as wide as BingMapsImagery.
		/// <para/>
		/// To restrict XamGeographicMap from tiling the background imagery, use one of 
		/// the available MapBackgroundTilingMode enumeration options.
		/// </remarks>
		/// <seealso cref="MapBackgroundTilingMode.Wrapped">MapBackgroundTilingMode.Wrapped Enumeration Value</seealso>
		/// <seealso cref="MapBackgroundTilingMode.NonWrapped">MapBackgroundTilingMode.NonWrapped Enumeration Value</seealso>
		Auto = 0,

		/// <summary>
		/// The XamGeographicMap will never tile available background imagery.
		/// </summary>
		/// <remarks>
		/// A XamGeographicMap will use <strong>NonWrapped</strong> mode when its 
		/// XamGeographicMap.BackgroundTilingMode property is set to that value. 
		/// <para/>
		/// In this background tiling mode, the map will never tile its background imagery, 
		/// even when the provided imagery can be repeated to extend across the entirety of 
		/// the map's extents.
		/// <para/>
		/// For example, if XamGeographicMap is using the BingMapsImagery BackgroundImagery, 
		/// then normal map behavior will dictate that the BingMapsImagery may show up to twice 
		/// when the map's extents are wider than 0 to 360 longitude. 
		/// <para/>
		/// However, in this background tiling mode, the background imagery will show only once 
		/// and fill the bounds of the map. The rest of the map's area that is beyond the 
		/// imagery's bounds will be drawn in blank whitespace. Since XamGeographicMap will 
		/// never tile available imagery in this mode, then it does not matter whether 
		/// background imagery is available in that portion of the map extents.
		/// <para/>
		/// To restrict XamGeographicMap from tiling the background imagery, use one of the 
		/// available MapBackgroundTilingMode enumeration options.
		/// </remarks>
		/// <seealso cref="MapBackgroundTilingMode.Wrapped">MapBackgroundTilingMode.Wrapped Enumeration Value</seealso>
		/// <seealso cref="MapBackgroundTilingMode.Auto">MapBackgroundTilingMode.Auto Enumeration Value</seealso>
		NonWrapped = 1,

		/// <summary>
		/// The XamGeographicMap will always tile available background imagery regardless of 
		/// whether or not background imagery is available along the current geographic extents.
		/// </summary>
		/// <remarks>
		/// A XamGeographicMap will use <strong>Wrapped</strong> mode when its 
		/// XamGeographicMap.BackgroundTilingMode property is set to that value. 
		/// <para/>
		/// In this background tiling mode, the map will always tile its background imagery, 
		/// repeating the provided the imagery multiple times to extend across the entirety of 
		/// the map's extents.
		/// <para/>
		/// For example, BingMapsImagery is available only for the span of latitude values between 
		/// -180 and 180 and the span of longitude values between 0 and 360. 
		/// <para/>
		/// At the default map extents of longitude -180 to 180 and latitude -90 to 90, XamGeographicMap 
		/// will naturally display a 1:1 ratio of BingMapsImagery since the span of both extents match 
		/// those of BingMapsImagery. However, if the user pans right such that the current extents are 
		/// longitude 0 to 360 and the same latitude range, then BingMapsImagery will be displayed twice 
		/// since this range is twice as wide as BingMapsImagery.
		/// <para/>
		/// Even if background imagery is not present in the currently displayed geographic extents, 
		/// XamGeographicMap will still attempt to tile the imagery to fill the geographic extents. 
		/// If background imagery is not available along the displayed extents, then the area will 
		/// appear blank.
		/// <para/>
		/// Consequently, with non-Auto background tiling modes, panning and zooming in the 
		/// XamGeographicMap will appear different than in Auto mode.
		/// <para/>
		/// To restrict XamGeographicMap from tiling the background imagery, use one of the 
		/// available MapBackgroundTilingMode enumeration options.
		/// </remarks>
		/// <seealso cref="MapBackgroundTilingMode.NonWrapped">MapBackgroundTilingMode.NonWrapped Enumeration Value</seealso>
		/// <seealso cref="MapBackgroundTilingMode.Auto">MapBackgroundTilingMode.Auto Enumeration Value</seealso>
		Wrapped = 2
	}
}
