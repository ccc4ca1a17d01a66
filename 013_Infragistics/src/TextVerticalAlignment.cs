namespace Infragistics
{
	/// <summary>
	/// Determines the vertical alignment of text within a text box given to the system.
	/// </summary>
	public enum TextVerticalAlignment
	{
		/// <summary>
		/// Aligns text to the top of the area provided to the system.
		/// </summary>
		Top,
		/// <summary>
		/// Aligns text along the center of the vertical area provided to the system.
		/// </summary>
		Center,
	}
}
