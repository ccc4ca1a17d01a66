namespace Infragistics
{
	/// <summary>
	/// Determines the structure of grid spaces formed in a treemap chart.
	/// </summary>
	public enum TreemapLayout
	{
		/// <summary>
		/// The treemap chart's grid spaces are drawn with attention toward minimizing the aspect ratios of each.
		/// </summary>
		Squarified,

		/// <summary>
		/// The treemap chart's grid spaces are drawn with attention toward maximizing the heights and widths of each.
		/// </summary>
		SliceAndDice,

		/// <summary>
		/// Grid spaces for the treemap chart are drawn with attention toward maximizing the width of the chart and having less rotations on the Y Axis.
		/// </summary>
		Strip
	}
}
