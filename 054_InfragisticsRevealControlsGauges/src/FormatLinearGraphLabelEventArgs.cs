/*
 * Declares the callback signature for label-formatting events of a linear graph, handing each
 * subscriber the sender and a FormatLinearGraphLabelEventArgs instance with the event data.
 */
namespace Infragistics.Reveal.Controls.Gauges
{
	[System.Runtime.CompilerServices.XamWidgetAttribute]
	[System.Runtime.CompilerServices.UwpWidgetAttribute]
	[System.Runtime.CompilerServices.DartWidgetAttribute]
	[System.Runtime.CompilerServices.TSWidgetAttribute]
	[System.Runtime.CompilerServices.SwiftWidgetAttribute]
	[System.Runtime.CompilerServices.JAVAWidgetAttribute]
	[System.Runtime.CompilerServices.WFWidgetAttribute]
    public delegate void FormatLinearGraphLabelHandler(object sender, FormatLinearGraphLabelEventArgs args);
}
