namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Represents the method that will handle the collapsed event.
	/// </summary>
	public delegate void OnCollapsedEventHandler(object sender, OnCollapsedEventArgs args);
}
