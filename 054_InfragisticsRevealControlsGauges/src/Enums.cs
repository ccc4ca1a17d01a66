namespace Infragistics.Reveal.Controls.Gauges
{
    // Summary:
    //     Specifies the possible shapes for a needle in a linear graph.
	[System.Runtime.CompilerServices.UwpWidgetAttribute]
	[System.Runtime.CompilerServices.XamWidgetAttribute]
	[System.Runtime.CompilerServices.WFWidgetAttribute]
	[System.Runtime.CompilerServices.SwiftWidgetAttribute]
	[System.Runtime.CompilerServices.JAVADontHideAttribute]
    public enum LinearGraphNeedleShape 
    {
        /// <summary>
        /// Zero is Custom, so an enum field that is never assigned reads as Custom, not Rectangle.
        /// </summary>
        Custom = 0,
        //
        // Summary:
        //     The shape is a rectangle.
        Rectangle = 1,
        //
        // Summary:
        //     The shape is a triangle.
        Triangle = 2,
        //
        // Summary:
        //     The shape is a line with an angled end.
        Needle = 3,
        //
        // Summary:
        //     The shape is a trapezoid.
        Trapezoid = 4,
    }
    /// <summary>
    /// Zero is Horizontal, which makes horizontal the value of an unset field. Stored or serialized
    /// values depend on these numbers, so they should not be renumbered.
    /// </summary>
    [System.Runtime.CompilerServices.SwiftWidgetAttribute]
    [System.Runtime.CompilerServices.XamWidgetAttribute]
    [System.Runtime.CompilerServices.XamiOSEnumNameAttribute("IGOrientation")]
    [System.Runtime.CompilerServices.WFWidgetAttribute]
    [System.Runtime.CompilerServices.UwpWidgetAttribute]
    [System.Runtime.CompilerServices.JAVADontHideAttribute]
    public enum LinearScaleOrientation 
    {
        // Summary:
        //     Specifies horizontal orientation.
        Horizontal = 0,
        //
        // Summary:
        //     Specifies vertical orientation.
        Vertical = 1,
    }
    /// <summary>
    /// Circular is zero and is therefore what an unset field holds. The numeric values should stay
    /// stable for anything that stores or maps them.
    /// </summary>
    [System.Runtime.CompilerServices.XamiOSEnumNameAttribute("IGGaugeBackingShape")]
    [System.Runtime.CompilerServices.WFWidgetAttribute]
    [System.Runtime.CompilerServices.UwpWidgetAttribute]
    [System.Runtime.CompilerServices.SwiftWidgetAttribute]
    [System.Runtime.CompilerServices.XamWidgetAttribute]
    [System.Runtime.CompilerServices.JAVADontHideAttribute]
    public enum RadialGaugeBackingShape 
    {
        // Summary:
        //     The backing is a ring.
        Circular = 0,
        //
        // Summary:
        //     The backing is fitted to the shape of the scale area.
        Fitted = 1,
    }
}
