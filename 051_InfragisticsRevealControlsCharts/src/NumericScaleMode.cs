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
    /// <para>Specifies the formula for transforming data coordinates into rendering coordinates for a <see cref="NumericAxisBase"/>.</para>
    /// <para>Use this enumeration when setting <see cref="NumericAxisBase.ScaleMode"/> on a <see cref="NumericAxisBase"/> object.</para>
    /// <para>To change the scale maximum value, use <see cref="NumericAxisBase.Maximum"/>. To change the scale minimum value, use <see cref="NumericAxisBase.Minimum"/>.</para>
    /// </summary>
    [JAVADontHideAttribute]
    [SwiftWidgetAttribute]
    [XamWidgetAttribute]
    [UwpWidgetAttribute]
    [WFWidgetAttribute]
    public enum NumericScaleMode:int
    {






        /// <summary>
        /// Linear maps values proportionally between Minimum and Maximum.
        /// </summary>
        Linear,


        /// <summary>
        /// Logarithmic spaces by powers, so equal ratios take equal distance; values of zero or
        /// less have no logarithm.
        /// </summary>
        Logarithmic
    }
}
