namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Specifies the panel orientation.
	/// </summary>
	public enum ToolPanelOrientation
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

	/// <summary>
	/// Specifies the toolbar orientation.
	/// </summary>
	public enum ToolbarOrientation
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
