namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Represents the method that will handle the closed event.
	/// </summary>
	public delegate void OnClosedEventHandler(object sender, OnClosedEventArgs args);
}
