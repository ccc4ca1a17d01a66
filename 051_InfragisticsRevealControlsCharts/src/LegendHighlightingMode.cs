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
    /// Specifies which legend items are highlighted when a legend item is being hovered - possible values are <see cref="LegendHighlightingMode.Auto"/>, which will select the highlighting mode depending on the series that are related to the <see cref="XamDataLegend"/>, <see cref="LegendHighlightingMode.None"/> and <see cref="LegendHighlightingMode.MatchSeries"/>.
    /// </summary>
    [JAVADontHideAttribute]
    [SwiftWidgetAttribute]
    [XamWidgetAttribute]
    [UwpWidgetAttribute]
    [WFWidgetAttribute]
    public enum LegendHighlightingMode
    {
        /// <summary>
        /// Auto picks the mode from the series tied to the legend.
        /// </summary>
        Auto,
        None,
        /// <summary>
        /// MatchSeries highlights the legend items that match the hovered series.
        /// </summary>
        MatchSeries  
    }
}
