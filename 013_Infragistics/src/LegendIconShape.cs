namespace Infragistics
{
	/// <summary>
	/// Specifies the representative icons for each <see cref="IconLegendItem"/>.
	/// </summary>
	public enum LegendIconShape
	{
		/// <summary>
		/// A filled circle will be drawn in the point color or the fill color as specified in the series.
		/// </summary>
		Circle,
		/// <summary>
		/// A line will be drawn in the line color of the series.
		/// </summary>
		Line,
		/// <summary>
		/// A filled square will be drawn in the point color or the fill color as specified in the series.
		/// </summary>
		Square,
		/// <summary>
		/// A triangle will be drawn in the point color or the fill color as specified in the series.
		/// </summary>
		Triangle,
		/// <summary>
		/// A diamond will be drawn in the point color or the fill color as specified in the series.
		/// </summary>
		Diamond,
		/// <summary>
		/// A pyramid will be drawn in the point color or the fill color as specified in the series.
		/// </summary>
		Pyramid,
		/// <summary>
		/// A pentagon will be drawn in the point color or the fill color as specified in the series.
		/// </summary>
		Pentagon,
		/// <summary>
		/// A hexagon will be drawn in the point color or the fill color as specified in the series.
		/// </summary>
		Hexagon,
		/// <summary>
		/// A tetragram will be drawn in the point color or the fill color as specified in the series.
		/// </summary>
		Tetragram,
		/// <summary>
		/// A pentagram will be drawn in the point color or the fill color as specified in the series.
		/// </summary>
		Pentagram,
		/// <summary>
		/// A hexagram will be drawn in the point color or the fill color as specified in the series.
		/// </summary>
		Hexagram
	}
}
