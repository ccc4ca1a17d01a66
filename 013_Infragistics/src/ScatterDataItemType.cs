namespace Infragistics
{
	/// <summary>
	/// Determines the features, aesthetics, and rendering behaviors of a data item.
	/// </summary>
	public enum ScatterDataItemType
	{
		/// <summary>
		/// Single points are drawn for data items of this type.
		/// </summary>
		Scatter,

		/// <summary>
		/// Circles are drawn at the intersections of specified X and Y values for data items of this type. The diameter of each circular mark is determined by a third value. This series type is useful for scatter plots with large numbers of data points.
		/// </summary>
		Bubble,

		/// <summary>
		/// Lines are drawn between consecutive data items.
		/// </summary>
		ScatterLine,

		/// <summary>
		/// Enables you to draw points with uneven lengths in the Y-axis.
		/// </summary>
		ScatterOutlier
	}
}
