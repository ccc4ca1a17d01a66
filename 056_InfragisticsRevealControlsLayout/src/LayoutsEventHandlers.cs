namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Represents the method that will handle the <see cref="ToolAction.Performed">Performed</see> event of a <see cref="ToolAction">ToolAction</see>.
	/// </summary>
	public delegate void ToolActionPerformedEventHandler(object sender, ToolActionPerformedEventArgs args);

	/// <summary>
	/// Represents the method that will handle the ToolCommand events of a tool panel and a toolbar.
	/// </summary>
	public delegate void ToolCommandEventHandler(object sender, ToolCommandEventArgs args);

	/// <summary>
	/// Represents the method that will handle the content refreshed event of a tool panel.
	/// </summary>
	public delegate void ToolPanelContentRefreshedEventHandler(object sender, ToolPanelContentRefreshedEventArgs args);

	/// <summary>
	/// Represents the method that will handle the context changed event of a tool panel.
	/// </summary>
	public delegate void ToolPanelContextChangedEventHandler(object sender, ToolPanelContextChangedEventArgs args);
}
