namespace Infragistics
{
	/// <summary>
	/// Determines the directionality of an <seealso cref="AngleAxis"/>'s label orientation.
	/// </summary>
	public enum AngleAxisLabelOrientation
	{
		/// <summary>
		/// No labels displayed.
		/// </summary>
		NoLabels,

		/// <summary>
		/// Labels oriented along the arc.
		/// </summary>
		Arc,

		/// <summary>
		/// Labels oriented along the spokes.
		/// </summary>
		Spoke,

		/// <summary>
		/// Horizontally oriented labels.
		/// </summary>
		Horizontal
	}
}
