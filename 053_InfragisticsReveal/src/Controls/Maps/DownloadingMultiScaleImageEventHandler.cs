using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Maps;

namespace Infragistics.Reveal.Controls.Maps
{
	/// <summary>
	/// Event handler for event raised before fetching multi-scale image.
	/// </summary>
	/// <param name="sender">The event source.</param>
	/// <param name="args">The event arguments.</param>
	[Ts.Widget]
	public delegate void DownloadingMultiScaleImageEventHandler(object sender, DownloadingMultiScaleImageEventArgs args);
}
