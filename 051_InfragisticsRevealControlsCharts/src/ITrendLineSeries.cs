/*
 * Lists the four read-write trendline settings a series exposes: brush, thickness, line type and
 * period.
 */
using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Collections.ObjectModel;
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
    /// Interface implemented by types that can provide trendlines
    /// </summary>
    internal interface ITrendLineSeries
    {
        Brush TrendLineBrush { get; set; }

        double TrendLineThickness { get; set; }

        TrendLineType TrendLineType { get; set; }

        /// <summary>
        /// The period is a plain int, and the interface sets no range. Rejecting zero or negative
        /// values is therefore up to the implementers.
        /// </summary>
        int TrendLinePeriod { get; set; }

    }
}
