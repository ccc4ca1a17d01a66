namespace Infragistics
{
	/// <summary>
	/// Determines the positioning of funnel chart section data item labels in relation to the funnel chart.
	/// </summary>
	public enum FunnelChartLabelLocation
	{
		/// <summary>
		/// Suppress all section data item labels.
		/// </summary>
		NoLabels,
        
		/// <summary>
		/// Position section data item labels inside the funnel chart.
		/// </summary>
		Inside,

		/// <summary>
		/// Position section data item labels to the outside and left of the funnel chart.
		/// </summary>
		OutsideLeft,

		/// <summary>
		/// Position section data item labels to the outside and right of the funnel chart.
		/// </summary>
		OutsideRight
	}
}
