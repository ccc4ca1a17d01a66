namespace Infragistics.Reveal.Controls.Maps
{
	/// <summary>
	/// Determines the XamGeographicMap's behavior to maintain the appearance of its coordinates on the map.
	/// </summary>
	/// <remarks>
	/// You can use the XamGeographicMap.ResizeBehavior property to change the general behavior of 
	/// XamGeographicMap when it fits its contents to its new available space after being resized. 
	/// <para/>
	/// XamGeographicMap considers the current geographic extents to be anchored to the top, left 
	/// corner of the map's rendered area. If the map is in its original size (a size that would 
	/// not clip the contents of the map) and then is proportionally enlarged, and the map maintains 
	/// its extent size (via the MapResizeBehavior.MaintainTopLeftPosition behavior), then the visual 
	/// appearance of the geographic extent will appear larger as well, appearing zoomed in. 
	/// <para/>
	/// If instead the map is in its original size (also a size that would not clip the contents of 
	/// the map) and then is proportionally enlarged, and maintains its resolution (via the 
	/// MapResizeBehavior.MaintainCenterPosition behavior), then the geographic extent will appear 
	/// larger but more zoomed out since the map will maintain the same geographic extent distance 
	/// per pixel.
	/// </remarks>
	[System.Runtime.CompilerServices.DontHide]
	[System.Runtime.CompilerServices.XamWidget]
	[System.Runtime.CompilerServices.HybridJavaWidget]
	[System.Runtime.CompilerServices.WFWidget]
	public enum MapResizeBehavior
	{
		/// <summary>
		/// Maintains the top, left position of the current geographic extents when 
		/// the XamGeographicMap is resized.
		/// </summary>
		/// <remarks>
		/// A XamGeographicMap will use <strong>MaintainTopLeftPosition</strong> mode 
		/// when its XamGeographicMap.ResizeBehavior property is set to that value. 
		/// <para/>
		/// XamGeographicMap considers the current geographic extents of the map to be 
		/// anchored to the top left corner of the map itself. Therefore, if a map is already 
		/// the correct size to show all of the plotted content and then later is resized to a 
		/// larger size, the map will maintain the current extent top-left position and will 
		/// display additional geographic content, effectively zooming in relative to the 
		/// original map because rather than zooming out to fit more content in the resized map, 
		/// the map zooms in to maintain the geographic extent size. 
		/// <para/>
		/// If instead the map is already the correct size to show all of the plotted content 
		/// and then later is resized to a larger size, and the map maintains the center 
		/// geographic position (via the MapResizeBehavior.MaintainCenterPosition behavior), 
		/// then the map will remain zoomed out. The geographic extents would therefore 
		/// extend outside the geographic area that the original map would have displayed, 
		/// but the map would maintain the same center position. 
		/// <para/>
		/// To restrict XamGeographicMap from maintaining the top-left position and instead 
		/// maintain the center position of the map, use one of the available 
		/// MapResizeBehavior enumeration values, such as <strong>MaintainCenterPosition</strong>.
		/// </remarks>
		MaintainTopLeftPosition = 1,

		/// <summary>
		/// Maintains the center position of the current geographic extents when the 
		/// XamGeographicMap is resized.
		/// </summary>
		/// <remarks>
		/// A XamGeographicMap will use <strong>MaintainCenterPosition</strong> mode when 
		/// its XamGeographicMap.ResizeBehavior property is set to that value. 
		/// <para/>
		/// XamGeographicMap considers the current geographic extents of the map to be anchored 
		/// to the top left corner of the map itself. Therefore, if a map is already the correct 
		/// size to show all of the plotted content and then later is resized to a larger size, 
		/// and the map maintains the current geographic extent size (see the 
		/// MapResizeBehavior.MaintainTopLeftPosition behavior).then the map will display a 
		/// subset of data, effectively zooming in, since the map would prefer to maintain the 
		/// extent size rather than adjust as such that all plotted content is displayed. 
		/// <para/>
		/// In this resizing mode, when the map is resized it will maintain the current 
		/// geographic extent distance covered per pixel instead of the top-left position. 
		/// That is, the map will grow its total display area, but will maintain its apparent 
		/// extents by simply growing to show increasingly more content toward the bottom and to the right, 
		/// rather than growing them toward the top-left position of the map. In other words, 
		/// the map will always appear zoomed out. This mode is desirable in cases where you 
		/// want to ensure that given the entire set of data to be plotted, it will always 
		/// be fully displayed no matter how zoomed in the map is (to a suitable limit). 
		/// <para/>
		/// To restrict XamGeographicMap from maintaining the center position and instead 
		/// maintain the top left position of the map, use one of the available 
		/// MapResizeBehavior enumeration values, such as <strong>MaintainTopLeftPosition</strong>.
		/// </remarks>
		MaintainCenterPosition = 2,

		/// <summary>
		/// Uses XamGeographicMap's default behavior of maintaining the top, left position of the 
		/// geographic extents when the map is resized.
		/// </summary>
		/// <remarks>
		/// A XamGeographicMap will use <strong>Auto</strong> mode when its XamGeographicMap.ResizeBehavior 
		/// property is set to that value. 
		/// <para/>
		/// Auto is currently an alias for the behavior of MapResizeBehavior.MaintainTopLeftPosition. It is similar in nature to the Auto 
		/// value for a background tiling mode since in the future it may be the case that the XamGeographicMap 
		/// uses a different behavior automatically based on the existence of certain XamGeographicMap 
		/// features.
		/// <para/>
		/// XamGeographicMap considers the current geographic extents of the map to be anchored 
		/// to the top left corner of the map itself. Therefore, if a map is already the correct 
		/// size to show all of the plotted content and then later is resized to a larger size, 
		/// the map will maintain the current extent top-left position and will display 
		/// additional geographic content, effectively zooming in relative to the original map 
		/// because rather than zooming out to fit more content in the resized map, the map zooms 
		/// in to maintain the geographic extent size.
		/// <para/>
		/// If instead the map is already the correct size to show all of the plotted 
		/// content and then later is resized to a larger size, and the map maintains the center 
		/// geographic position (via the MapResizeBehavior.MaintainCenterPosition behavior), then 
		/// the map will remain zoomed out. The geographic extents would therefore extend outside 
		/// the geographic area that the original map would have displayed, but the map would 
		/// maintain the same center position. 
		/// <para/>
		/// To restrict XamGeographicMap from maintaining the top-left position and instead maintain 
		/// the center position of the map, use one of the available MapResizeBehavior 
		/// enumeration values, such as <strong>MaintainCenterPosition</strong>.
		/// </remarks>
		Auto = 0
	}
}
