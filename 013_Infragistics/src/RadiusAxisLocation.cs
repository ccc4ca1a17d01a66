namespace Infragistics
{
	/// <summary>
	/// Determines the vertex at which the <see cref="RadiusAxis"/> is established.
	/// </summary>
	public enum RadiusAxisLocation
	{
		/// <summary>
		/// Place the <see cref="RadiusAxis"/> at the top right of the chart view window.
		/// </summary>
		TopRight,

		/// <summary>
		/// Place the <see cref="RadiusAxis"/> at the bottom right of the chart view window.
		/// </summary>
		BottomRight,

		/// <summary>
		/// Place the <see cref="RadiusAxis"/> at the top left of the chart view window.
		/// </summary>
		TopLeft,

		/// <summary>
		/// Place the <see cref="RadiusAxis"/> at the bottom left of the chart view window.
		/// </summary>
		BottomLeft
	}
}
