using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Maps;
using Infragistics.Reveal.Framework;

namespace Infragistics.Reveal.Controls.Maps
{
	

	/// <summary>
	/// Handler for event raised to allow filtering shapes contained in ESRI shapefile data sources at load-time and/or run-time
	/// that have attribute data contained in the included dbf files.
	/// </summary>
	/// <param name="sender">The event source.</param>
	/// <param name="e">The event arguments.</param>
	[Wf.Widget]
	[Xam.Widget]
	[Uwp.Widget]
	[HybridJava.Widget]
	public delegate void ShapeRecordFilterEventHandler(object sender, ShapeFilterRecordEventArgs e);
}
