namespace Infragistics
{
    /// <summary>
    /// Determines the features, aesthetics, and rendering behaviors of a data item.
    /// </summary>
    public enum CombinedDataItemType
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
        /// Data items are measured according to a minimum-to-maximum value scale.
        /// </summary>
        RangeColumn,

        /// <summary>
        /// Areas and lines are drawn between consecutive data items, with the area between being filled according to each data item's appearance.
        /// </summary>
        RangeArea,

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
		/// Data items are represented by a series of price ranges displayed at fixed time intervals. Each data item includes open, high, low, and closing values. The image formed resembles a vertical bar chart. High and low values are represented by vertical lines, while open and close values are represented by horizontal tick marks. This series type is useful for financial applications.
		/// </summary>
		Ohlc,

		/// <summary>
		/// Data items are represented by a series of price ranges displayed at fixed time intervals. Each data item includes open, high, low, and closing values. The image formed resembles a vertical bar chart when the current price is the same as the opening value, or a series of boxes resembling candles on candlesticks when the opening and closing values are different. This is the most commonly-used of the financial series types.
		/// </summary>
		Candlestick,

		/// <summary>
		/// Circular-shaped divisions are drawn to chart percentage values relative to their overall sums.
		/// </summary>
		Pie,

		/// <summary>
		/// Data items are drawn one atop the other to form an inverted conical figure.
		/// </summary>
		Funnel,

		/// <summary>
		/// Enables you to draw points that can be visually separated from other points.
		/// </summary>
		OutlierPoint,

		/// <summary>
		/// Enables you to draw points with uneven lengths in the Y-axis.
		/// </summary>
		ScatterOutlier
    }
}
