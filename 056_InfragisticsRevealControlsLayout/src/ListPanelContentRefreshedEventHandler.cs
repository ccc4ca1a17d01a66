namespace Infragistics.Reveal.Controls.Layouts 
{
    /// <summary>
    /// Represents the method that will handle the <see cref="ListPanel.ContentRefreshed">ContentRefreshed</see> event of a <see cref="ListPanel">ListPanel</see>.
    /// </summary>
    public delegate void ListPanelContentRefreshedEventHandler(object sender, ListPanelContentRefreshedEventArgs args);
}
