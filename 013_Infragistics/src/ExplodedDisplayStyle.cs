namespace Infragistics
{
	/// <summary>
	/// Determines the appearance of a <see cref="DataItem"/>'s explosion complete with beveling.
	/// </summary>
	/// <remarks>
	/// This property value is only relevant when the <see cref="DataItem.IsExploded"/> property is set to true, and has no effect on <see cref="DataItem"/> shapes other than <see cref="PieChart"/> segments.
	/// </remarks>
	public enum ExplodedDisplayStyle
	{
		/// <summary>
		/// Explode the <see cref="DataItem"/> away from the <see cref="PieChart"/> while retaining its current radius.
		/// </summary>
		AwayFromCenter,
		/// <summary>
		/// Explode the <see cref="DataItem"/> away from the <see cref="PieChart"/> while extending its radius.
		/// </summary>
		ExtendedRadius,
		/// <summary>
		/// Explode the <see cref="DataItem"/> away from the <see cref="PieChart"/> while retaining its current radius and highlighting only the edge of the <see cref="PieChart"/> segment.
		/// </summary>
		HighlightedEdge
	}
}
