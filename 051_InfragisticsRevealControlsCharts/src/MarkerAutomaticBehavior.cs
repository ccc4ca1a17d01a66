/*
 * Lists the ways a marker can be picked automatically: no marker, a fixed shape, or one of the
 * indexed and smart variants.
 */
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
    /// <para>Specifies the <see cref="MarkerType"/> to use when the chart has to automatically select a marker to display.</para>
    /// </summary>
    [JAVADontHideAttribute]
    [SwiftWidgetAttribute]
    [XamWidgetAttribute]
    [UwpWidgetAttribute]
    [HybridJavaWidgetAttribute]
    [WFWidgetAttribute]
    public enum MarkerAutomaticBehavior
    {
        /// <summary>
        /// CircleSmart is the first member and so the zero value, which an unassigned field of this
        /// type takes. None follows at 1.
        /// </summary>
        CircleSmart,



        None,



        /// <summary>
        /// SmartIndexed is 2 and Indexed is 3. After them come the fixed shapes, which run from
        /// Circle at 4 to Hexagram at 13.
        /// </summary>
        SmartIndexed,



        Indexed,



        Circle,



        Triangle,







        Pyramid,



        Square,




        Diamond,



        Pentagon,



        Hexagon,

        Tetragram,

        Pentagram,

        Hexagram
    }
}
