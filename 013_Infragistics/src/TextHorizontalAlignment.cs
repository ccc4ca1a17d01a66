namespace Infragistics
{
	/// <summary>
	/// Determines the horizontal alignment of text within a text box given to the system.
	/// </summary>
	public enum TextHorizontalAlignment
	{
		/// <summary>
		/// Aligns text to the left of the area provided to the system.
		/// </summary>
		Left,
		/// <summary>
		/// Centers text along the center of the horizontal area provided to the system.
		/// </summary>
		Center,
		/// <summary>
		/// Aligns text to the right of the area provided to the system.
		/// </summary>
		Right
	}
}
