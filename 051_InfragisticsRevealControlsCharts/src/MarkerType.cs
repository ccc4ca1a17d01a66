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
    /// <para>Identifies the choices for available marker shapes on <see cref="MarkerSeries"/>.</para>
    /// <para>Marker types may be specified on <see cref="Series"/> and <see cref="MarkerSeries"/>, but the series
    /// will enable access where defined.</para>
    /// <para>For instance, while a <see cref="Series"/> defines the <see cref="MarkerType"/> property that allows
    /// you to set markers to appear, <see cref="MarkerSeries"/> enables access to such types.</para>
    /// <para>For usge of the marker see <see cref="MarkerSeries.MarkerType"/>, or 
    /// <see cref="XamScatterSeries.MarkerType"/> or <see cref="XamDataChart.DefaultSeriesMarkerType"/>.</para>
    /// </summary>
    [JAVADontHideAttribute]
    [SwiftWidgetAttribute]
    [XamWidgetAttribute]
    [UwpWidgetAttribute]
    [HybridJavaWidgetAttribute]
    [WFWidgetAttribute]
    public enum MarkerType
    {
        /// <summary>
        /// Unset, the default value, is distinct from None, so "not set" can be told apart from "no
        /// markers".
        /// </summary>
        Unset,



        None,

        /// <summary>
        /// Automatic defers the shape choice to MarkerAutomaticBehavior.
        /// </summary>
        Automatic,

        Circle,

        Triangle,

        Pyramid,

        Square,

        Diamond,

        Pentagon,

        Hexagon,

        Tetragram,

        Pentagram,

        Hexagram,

        /// <summary>
        /// Hidden is kept apart from None.
        /// </summary>
        Hidden
    }
}
