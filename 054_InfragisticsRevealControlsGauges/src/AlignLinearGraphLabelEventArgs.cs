/*
 * Declares the callback signature for label-alignment events of a linear graph: each handler
 * receives the raising object as sender and an AlignLinearGraphLabelEventArgs instance.
 */
namespace Infragistics.Reveal.Controls.Gauges
{
	[System.Runtime.CompilerServices.XamWidgetAttribute]
	[System.Runtime.CompilerServices.UwpWidgetAttribute]
	[System.Runtime.CompilerServices.DartWidgetAttribute]
	[System.Runtime.CompilerServices.SwiftWidgetAttribute]
	[System.Runtime.CompilerServices.TSWidgetAttribute]
	[System.Runtime.CompilerServices.JAVAWidgetAttribute]
	[System.Runtime.CompilerServices.WFWidgetAttribute]
    public delegate void AlignLinearGraphLabelHandler(object sender, AlignLinearGraphLabelEventArgs args);
}
