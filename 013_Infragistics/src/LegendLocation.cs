namespace Infragistics
{
	/// <summary>
	/// Specifies the location of a chart's legend, if one is
	/// placed.
	/// </summary>
	public enum LegendLocation
	{
		/// <summary>
		/// A legend will not be shown on the chart.
		/// </summary>
		None,
		/// <summary>
		/// Show the legend at the top of the chart's rendering area,
		/// expanding the width of the legend to encompass the
		/// chart's complete width.
		/// </summary>
		Top,
		/// <summary>
		/// Show the legend to the left of the chart. The width
		/// of legend's editor area will expand to encompass the
		/// complete height of the chart.
		/// </summary>
		Left,
		/// <summary>
		/// Show the legend at the bottom of the chart's rendering
		/// area. The width of the legend's editor area will expand
		/// to encompass the chart's complete width.
		/// </summary>
		Bottom,
		/// <summary>
		/// Show the legend to the right of the chart. The width
		/// of legend's editor area will expand to encompass the
		/// complete height of the chart.
		/// </summary>
		Right,
	}
}
