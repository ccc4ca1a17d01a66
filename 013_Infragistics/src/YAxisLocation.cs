namespace Infragistics
{
	/// <summary>
	/// Specifies different locations to render the vertical axis
	/// </summary>
	public enum YAxisLocation
	{
		/// <summary>
		/// Render the vertical axis to the left of the chart
		/// </summary>
		/// <remarks>
		/// If the intersection is set in the x-axis, the corresponding point will be where the y-axis will cross the value specified in x-axis
		/// If the intersection is item-based in the horizontal axis, the corresponding point will be where the y-axis will cross the first item specified in the x-axis.
		/// </remarks>
		Left,

		/// <summary>
		/// Render the vertical axis to the right of the chart
		/// </summary>
		/// <remarks>
		/// If the intersection is set in the x-axis, the corresponding point will be where the y-axis will cross the value specified in the x-axis.
		/// If the intersection is item-based in the horizontal axis, the corresponding point will be where the y-axis will cross the last item specified in the x-axis.
		/// </remarks>
		Right
	}
}
