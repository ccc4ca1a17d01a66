namespace Infragistics
{
	/// <summary>
	/// Determines the shape of a <see cref="GaugeCursor"/> on a <see cref="GaugePane"/>.
	/// </summary>
	public enum GaugeShape
	{
		/// <summary>
		/// No shape will be drawn for the <see cref="GaugeCursor"/> when bound to a <see cref="GaugePane"/>. It will be up to the implementor to implement drawing for any <see cref="GaugeCursor"/> which is set to this shape.
		/// </summary>
		None,

		/// <summary>
		/// When drawn on a <see cref="GaugePane"/>, a <see cref="GaugeCursor"/> set to this shape will appear as a circle.
		/// </summary>
		Circle,

		/// <summary>
		/// When drawn on a <see cref="GaugePane"/>, a <see cref="GaugeCursor"/> set to this shape will appear as a horizontal dash.
		/// </summary>
		Dash,

		/// <summary>
		/// When drawn on a <see cref="GaugePane"/>, a <see cref="GaugeCursor"/> set to this shape will appear as a triangle pointing up.
		/// </summary>
		ArrowUp,

		/// <summary>
		/// When drawn on a <see cref="GaugePane"/>, a <see cref="GaugeCursor"/> set to this shape will appear as a triangle pointing to the right.
		/// </summary>
		ArrowRight,

		/// <summary>
		/// When drawn on a <see cref="GaugePane"/>, a <see cref="GaugeCursor"/> set to this shape will appear as a triangle pointing down.
		/// </summary>
		ArrowDown,

		/// <summary>
		/// When drawn on a <see cref="GaugePane"/>, a <see cref="GaugeCursor"/> set to this shape will appear as a triangle pointing to the left.
		/// </summary>
		ArrowLeft
	}
}
