namespace Infragistics.Reveal.Controls.Gauges {
    
    
    /// <summary>
    /// Duplicate label omission strategy enum for RadialGauge.
    /// </summary>
    [System.Runtime.CompilerServices.JAVADontHideAttribute()]
    [System.Runtime.CompilerServices.SwiftWidgetAttribute()]
    [System.Runtime.CompilerServices.XamWidgetAttribute()]
    [System.Runtime.CompilerServices.UwpWidgetAttribute()]
    [System.Runtime.CompilerServices.WFWidgetAttribute()]
    [System.Runtime.CompilerServices.TSWidgetAttribute()]
    [System.Runtime.CompilerServices.XamiOSEnumNameAttribute("IGGaugeDuplicateLabelOmissionStrategy")]
    public enum RadialGaugeDuplicateLabelOmissionStrategy {
        
        /// <summary>
        /// Omit last value from label.
        /// </summary>
        OmitLast,
        
        /// <summary>
        /// Omit first value from label.
        /// </summary>
        OmitFirst,
        
        /// <summary>
        /// Omit neither the first nor the last value from label.
        /// </summary>
        OmitNeither,
        
        /// <summary>
        /// Omit both values from label.
        /// </summary>
        OmitBoth,
    }
    
    /// <summary>
    /// Needle shape enum for RadialGauge.
    /// </summary>
    [System.Runtime.CompilerServices.JAVADontHideAttribute()]
    [System.Runtime.CompilerServices.SwiftWidgetAttribute()]
    [System.Runtime.CompilerServices.XamWidgetAttribute()]
    [System.Runtime.CompilerServices.UwpWidgetAttribute()]
    [System.Runtime.CompilerServices.WFWidgetAttribute()]
    [System.Runtime.CompilerServices.XamiOSEnumNameAttribute("IGGaugeNeedleShape")]
    public enum RadialGaugeNeedleShape {
        
        /// <summary>
        /// No needle
        /// </summary>
        None,
        
        /// <summary>
        /// Rectangle needle shape.
        /// </summary>
        Rectangle,
        
        /// <summary>
        /// Triangle needle shape.
        /// </summary>
        Triangle,
        
        /// <summary>
        /// Needle needle shape.
        /// </summary>
        Needle,
        
        /// <summary>
        /// Trapezoid needle shape.
        /// </summary>
        Trapezoid,
        
        /// <summary>
        /// Rectangle with bulb needle shape.
        /// </summary>
        RectangleWithBulb,
        
        /// <summary>
        /// Triangle with bulb needle shape.
        /// </summary>
        TriangleWithBulb,
        
        /// <summary>
        /// Needle with bulb needle shape.
        /// </summary>
        NeedleWithBulb,
        
        /// <summary>
        /// Trapezoid with bulb needle shape.
        /// </summary>
        TrapezoidWithBulb,
    }
    
    /// <summary>
    /// Gauge pivot shape enum for RadialGauge
    /// </summary>
    [System.Runtime.CompilerServices.JAVADontHideAttribute()]
    [System.Runtime.CompilerServices.SwiftWidgetAttribute()]
    [System.Runtime.CompilerServices.XamWidgetAttribute()]
    [System.Runtime.CompilerServices.UwpWidgetAttribute()]
    [System.Runtime.CompilerServices.WFWidgetAttribute()]
    [System.Runtime.CompilerServices.XamiOSEnumNameAttribute("IGGaugePivotShape")]
    public enum RadialGaugePivotShape {
        
        /// <summary>
        /// No pivot.
        /// </summary>
        None,
        
        /// <summary>
        /// Circular pivot.
        /// </summary>
        Circle,
        
        /// <summary>
        /// Circular pivot with hole.
        /// </summary>
        CircleWithHole,
        
        /// <summary>
        /// Circular pivot overlay.
        /// </summary>
        CircleOverlay,
        
        /// <summary>
        /// Circular pivot overlay with hole.
        /// </summary>
        CircleOverlayWithHole,
        
        /// <summary>
        /// Circular pivot underlay.
        /// </summary>
        CircleUnderlay,
        
        /// <summary>
        /// Circular pivot underlay with hole.
        /// </summary>
        CircleUnderlayWithHole,
    }
    
    /// <summary>
    /// Gauge scale over sweep shape enum for RadialGauge.
    /// </summary>
    [System.Runtime.CompilerServices.JAVADontHideAttribute()]
    [System.Runtime.CompilerServices.SwiftWidgetAttribute()]
    [System.Runtime.CompilerServices.XamWidgetAttribute()]
    [System.Runtime.CompilerServices.UwpWidgetAttribute()]
    [System.Runtime.CompilerServices.WFWidgetAttribute()]
    [System.Runtime.CompilerServices.XamiOSEnumNameAttribute("IGGaugeScaleOversweepShape")]
    public enum RadialGaugeScaleOversweepShape {
        
        /// <summary>
        /// Automatic styling of scale end cap.
        /// </summary>
        Auto,
        
        /// <summary>
        /// Circular scale end cap.
        /// </summary>
        Circular,
        
        /// <summary>
        /// Fitted scale end cap.
        /// </summary>
        Fitted,
    }
    
    /// <summary>
    /// Position of the Titles relative to the scale
    /// </summary>
    [System.Runtime.CompilerServices.JAVADontHideAttribute()]
    [System.Runtime.CompilerServices.SwiftWidgetAttribute()]
    [System.Runtime.CompilerServices.XamWidgetAttribute()]
    [System.Runtime.CompilerServices.UwpWidgetAttribute()]
    [System.Runtime.CompilerServices.WFWidgetAttribute()]
    public enum TitlesPosition {
        
        /// <summary>
        /// Titles are placed near the start of the scale.
        /// </summary>
        ScaleStart,
        
        /// <summary>
        /// Titles are placed near the end of the scale.
        /// </summary>
        ScaleEnd,
    }
}
