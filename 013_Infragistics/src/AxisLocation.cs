namespace Infragistics
{
	/// <summary>
	/// Specifies the routing of data along default x-y axes.
	/// </summary>
	/// <remarks>
	/// In order to specify the routing of data along central and radius axes, consider using the <see cref="AngleAxisLabelOrientation"/> and <see cref="RadiusAxisLocation"/> properties.
	/// </remarks>
	public enum AxisLocation
	{
		/// <summary>
		/// Data is routed exclusively along the Y-axis.
		/// </summary>
		Y,

		/// <summary>
		/// Data is routed exclusively along the X-axis.
		/// </summary>
		X,

		/// <summary>
		/// No dimension is applied to data routing.
		/// </summary>
		None,

		/// <summary>
		/// Data is routed along both the X and Y-axes.
		/// </summary>
		Both
	}
}
