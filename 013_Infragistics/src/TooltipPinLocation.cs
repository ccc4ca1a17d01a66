namespace Infragistics
{
	/// <summary>
	/// Determines the directionality and placement of <see cref="Tooltip"/> labels relative to the <see cref="ChartView"/>.
	/// </summary>
	public enum TooltipPinLocation
	{
		/// <summary>
		/// <see cref="Tooltip"/> labels are always positioned within the <see cref="ChartView"/> and follow the mouse pointer.
		/// </summary>
		Floating,
		/// <summary>
		/// <see cref="Tooltip"/> labels are always positioned against the top of the <see cref="ChartView"/>.
		/// </summary>
		Top,
		/// <summary>
		/// <see cref="Tooltip"/> labels are always positioned against the left side of the <see cref="ChartView"/>.
		/// </summary>
		Left,
		/// <summary>
		/// <see cref="Tooltip"/> labels are always positioned against the bottom of the <see cref="ChartView"/>.
		/// </summary>
		Bottom,
		/// <summary>
		/// <see cref="Tooltip"/> labels are always positioned against the right side of the <see cref="ChartView"/>.
		/// </summary>
		Right,
	}
}
