namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Represents the method that will handle the popup event.
	/// </summary>
	public delegate void OnPopupEventHandler(object sender, OnPopupEventArgs args);
}
