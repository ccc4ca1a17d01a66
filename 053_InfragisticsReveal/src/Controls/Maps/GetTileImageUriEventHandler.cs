using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Maps;
using Infragistics.Reveal.Controls.Map;

namespace Infragistics.Reveal.Controls.Maps
{
	/// <summary>
	/// Event handler for event raised to fetch the uri of the multi-scale image tile.
	/// </summary>
	/// <param name="sender">The event source.</param>
	/// <param name="e">The event arguments.</param>
	[Ts.Widget]
	public delegate void GetTileImageUriEventHandler(object sender, GetTileImageUriArgs e);
}
