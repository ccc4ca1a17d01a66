namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Specifies the panel orientation.
	/// </summary>
	public enum ListPanelOrientation
	{
		/// <summary>
		/// Specifies that the items should be arranged vertically.
		/// </summary>
		Vertical = 0,
		/// <summary>
		/// Specifies that the items should be arranged horizontally.
		/// </summary>
		Horizontal = 1
	}
}
