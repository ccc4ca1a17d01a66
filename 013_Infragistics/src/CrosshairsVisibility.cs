namespace Infragistics
{
	/// <summary>
	/// Determines whether the crosshairs line drawn will be horizontal, vertical, both, or neither.
	/// </summary>
	public enum CrosshairsVisibility
	{
		/// <summary>
		/// Crosshairs visible vertically and horizontally along the x and y axes.
		/// </summary>
		Both,
		/// <summary>
		/// Crosshairs invisible.
		/// </summary>
		None,
		/// <summary>
		/// Crosshairs visible horizontally along the x axis.
		/// </summary>
		Horizontal,
		/// <summary>
		/// Crosshairs visible vertically along the y axis.
		/// </summary>
		Vertical
	}
}
