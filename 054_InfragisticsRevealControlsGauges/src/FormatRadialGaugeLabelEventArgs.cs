/*
 * Declares the callback signature for label-formatting events of a radial gauge, handing each
 * subscriber the sender and a FormatRadialGaugeLabelEventArgs instance.
 */
namespace Infragistics.Reveal.Controls.Gauges
{
	[System.Runtime.CompilerServices.UwpWidgetAttribute]
	[System.Runtime.CompilerServices.XamWidgetAttribute]
	[System.Runtime.CompilerServices.DartWidgetAttribute]
	[System.Runtime.CompilerServices.SwiftWidgetAttribute]
	[System.Runtime.CompilerServices.WFWidgetAttribute]
	[System.Runtime.CompilerServices.JAVAWidgetAttribute]
    public delegate void FormatRadialGaugeLabelHandler(object sender, FormatRadialGaugeLabelEventArgs args);
}
