/*
 * Declares the callback signature for label-alignment events of a radial gauge, passing each
 * handler the raising object and an AlignRadialGaugeLabelEventArgs instance.
 */
namespace Infragistics.Reveal.Controls.Gauges
{
	[System.Runtime.CompilerServices.XamWidgetAttribute]
	[System.Runtime.CompilerServices.UwpWidgetAttribute]
	[System.Runtime.CompilerServices.DartWidgetAttribute]
	[System.Runtime.CompilerServices.SwiftWidgetAttribute]
	[System.Runtime.CompilerServices.WFWidgetAttribute("AlignRadialGaugeLabelHandler")]
	[System.Runtime.CompilerServices.JAVAWidgetAttribute]
    public delegate void AlignRadialGaugeLabelHandler(object sender, AlignRadialGaugeLabelEventArgs args);
}
