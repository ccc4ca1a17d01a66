namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Represents the method that will handle the expanded event.
	/// </summary>
	public delegate void OnExpandedEventHandler(object sender, OnExpandedEventArgs args);
}
