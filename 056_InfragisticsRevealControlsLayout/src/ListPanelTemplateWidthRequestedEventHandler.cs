namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Represents the method that will handle the <see cref="ListPanel.TemplateWidthRequested">TemplateWidthRequested</see> event of a <see cref="ListPanel">ListPanel</see>.
	/// </summary>
	public delegate void ListPanelTemplateWidthRequestedEventHandler(object sender, ListPanelTemplateWidthRequestedEventArgs args);
}
