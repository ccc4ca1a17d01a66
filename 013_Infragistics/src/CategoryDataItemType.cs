namespace Infragistics
{
    /// <summary>
    /// Determines the features, aesthetics, and rendering behaviors of a data item.
    /// </summary>
	public enum CategoryDataItemType
    {
		/// <summary>
		/// Vertical bars are drawn for data items of this type.
		/// </summary>
		Column,

		/// <summary>
		/// Connected line segments are drawn for data items of this type.
		/// </summary>
		Line,

		/// <summary>
		/// Lines are drawn between consecutive data items. The regions between these lines and a zero-value boundary are filled with the appropriate data item appearance.
		/// </summary>
		Area,

        /// <summary>
        /// Single points are drawn for data items of this type.
        /// </summary>
        Point,

		/// <summary>
		/// Vertical bars are drawn for all created data items, with the lengths of these bars varying based on this data item type's value.
		/// </summary>
		Waterfall,

		/// <summary>
		/// Connected line segments forming curves are drawn for data items of this type.
		/// </summary>
		Spline,

		/// <summary>
		/// Curved lines are drawn between consecutive data items. The regions between these lines and a zero-value boundary are filled with the appropriate data item appearance.
		/// </summary>
		SplineArea,

		/// <summary>
		/// Connected line segments, step-like in appearance. These line segments connect points on a line chart in a stair step-like pattern.
		/// </summary>
		StepLine,

		/// <summary>
		/// Stair step-like areas are connected by formed lines, filled with the appropriate data item appearance.
		/// </summary>
		StepArea,

		/// <summary>
		/// Enables you to draw points that can be visually separated from other points.
		/// </summary>
		OutlierPoint
    }
}
