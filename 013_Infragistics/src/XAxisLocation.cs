namespace Infragistics
{
	/// <summary>
	/// Specifies different locations to render the horizontal axis
	/// </summary>
	public enum XAxisLocation
	{
		/// <summary>
		/// Render the horizontal axis at the top of the chart
		/// </summary>
		/// <remarks>
		/// If the intersection is set in the y-axis, the corresponding point will be where the x-axis will cross the value specified in y-axis
		/// If the intersection is item-based in the vertical axis, the corresponding point will be where the x-axis will cross the first item specified in the y-axis.
		/// </remarks>
		Top,

		/// <summary>
		/// Render the horizontal axis at the bottom of the chart
		/// </summary>
		/// <remarks>
		/// If the intersection is set in the y-axis, the corresponding point will be where the x-axis will cross the value specified in the y-axis.
		/// If the intersection is item-based in the vertical axis, the corresponding point will be where the x-axis will cross the last item specified in the y-axis.
		/// </remarks>
		Bottom
	}
}
