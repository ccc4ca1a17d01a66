namespace Infragistics
{
	/// <summary>
	/// Determines the positioning of pie chart slice data item labels in relation to the pie chart.
	/// </summary>
	public enum PieChartLabelLocation
	{
		/// <summary>
		/// Suppress all slice data item labels.
		/// </summary>
		NoLabels,
        
		/// <summary>
		/// Position slice data item labels at the innermost radius edge of each pie slice.
		/// </summary>
		Inside,

		/// <summary>
		/// Position slice data item labels towards the inside of the pie chart, but along the edge of each pie slice.
		/// </summary>
		InsideEdge,

		/// <summary>
		/// Position slice data item labels to the opposite sides of the center of the pie chart.
		/// </summary>
		OutsideCenter,

		/// <summary>
		/// Position slice data item labels outside of the pie chart at corresponding corners, with leader lines pointing towards each slice at an angle.
		/// </summary>
		OutsideCorner,

		/// <summary>
		/// Position slice data item labels on either side of the pie chart, with each label corresponding to a slice on the same vertical postion. Leader lines point towards each pie slice at an angle.
		/// </summary>
		OutsideColumn,

		/// <summary>
		/// Position slice data item labels on either side of the pie chart, with each label corresponding to a slice on the same vertical position. Leader lines point directly towards each pie slice.
		/// </summary>
		OutsideEdge
	}
}
