using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Maps;

namespace Infragistics.Reveal.Controls.Maps
{
	/// <summary>
	/// Event handler for event raised to allow cancelling multi-scale image downloads.
	/// </summary>
	/// <param name="sender">The event source.</param>
	/// <param name="args">The event arguments.</param>
	[Ts.Widget]
	public delegate void CancellingMultiScaleImageEventHandler(object sender, CancellingMultiScaleImageEventArgs args);
}
