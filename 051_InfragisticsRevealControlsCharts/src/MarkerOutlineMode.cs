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
    /// Specifies if the marker outline stroke is matching the <see cref="Series.MarkerBrush"/>, or matches none which means it depends only on the <see cref="MarkerSeries.MarkerStroke"/>.
    /// </summary>
    [JAVADontHideAttribute]
    [SwiftWidgetAttribute]
    [XamWidgetAttribute]
    [UwpWidgetAttribute]
    [WFWidgetAttribute]
    public enum MarkerOutlineMode
    {
        /// <summary>
        /// Automatically choose the marker outline mode.
        /// </summary>
        Auto,

        /// <summary>
        /// Normal makes the outline depend only on MarkerStroke.
        /// </summary>
        Normal,

        /// <summary>
        /// MatchMarkerBrush draws the outline with the marker brush.
        /// </summary>
        MatchMarkerBrush
    }
}
