namespace Infragistics.Reveal.Controls.Maps
{
	/// <summary>
	/// Event handler for event raised to check whether an image stream is valid.
	/// </summary>
	/// <param name="sender">The event source.</param>
	/// <param name="args">The event arguments.</param>
	public delegate bool ImageStreamValidEventHandler(object sender, ImageStreamValidEventArgs args);
}
