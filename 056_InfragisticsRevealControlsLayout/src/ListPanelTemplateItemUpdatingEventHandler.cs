namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Represents the method that will handle the <see cref="ListPanel.TemplateItemUpdating">TemplateItemUpdating</see> event of a <see cref="ListPanel">ListPanel</see>.
	/// </summary>
	public delegate void ListPanelTemplateItemUpdatingEventHandler(object sender, ListPanelTemplateItemUpdatingEventArgs args);
}
