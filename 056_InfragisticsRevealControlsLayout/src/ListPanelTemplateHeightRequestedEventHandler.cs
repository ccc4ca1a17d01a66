namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Represents the method that will handle the <see cref="ListPanel.TemplateHeightRequested">TemplateHeightRequested</see> event of a <see cref="ListPanel">ListPanel</see>.
	/// </summary>
	public delegate void ListPanelTemplateHeightRequestedEventHandler(object sender, ListPanelTemplateHeightRequestedEventArgs args);
}
