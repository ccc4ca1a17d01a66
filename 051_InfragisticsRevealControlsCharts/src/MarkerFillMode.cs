using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Collections.ObjectModel;
using global::System.Runtime.CompilerServices;
using global::System.Windows;
using global::System.Windows.Media;
using global::Infragistics.Reveal;
using global::Infragistics.Reveal.Controls;
using global::Infragistics.Reveal.Controls.Charts;
using global::Infragistics.Reveal.Controls.Charts.Util;
using global::JavaStubImpl;




using global::Infragistics.Collections;


using Num = System.Double;   // IGNORE










#pragma warning disable 0169, 0414, 1591
namespace Infragistics.Reveal.Controls.Charts
{
    
    

    

    /// <summary>
    /// Specifies if the marker fill is matching the <see cref="Series.MarkerBrush"/> property of the series or is <see cref="MarkerSeries.MarkerStroke"/> for the marker outline.
    /// </summary>
    [JAVADontHideAttribute]
    [SwiftWidgetAttribute]
    [XamWidgetAttribute]
    [UwpWidgetAttribute]
    [WFWidgetAttribute]
    public enum MarkerFillMode
    {
        /// <summary>
        /// Automatically choose the marker fill mode.
        /// </summary>
        Auto,



        /// <summary>
        /// No special relationship is maintained between the <see cref="Series.MarkerBrush"/> and <see cref="MarkerSeries.MarkerStroke"/>.
        /// </summary>
        Normal,



        /// <summary>
        /// Sets the <see cref="Series.MarkerBrush"/> to the effective <see cref="MarkerSeries.MarkerStroke"/>.
        /// </summary>
        MatchMarkerOutline
    }
}
