/*
 * Marks a type that can refresh its global fill scale state through a single parameterless call.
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
    
    

    

    internal interface ISupportsFillScale
    {
        /// <summary>
        /// Takes no arguments and returns nothing, so whatever it updates is state held by the
        /// implementing object or reachable from it.
        /// </summary>
        void UpdateFillScaleGlobals();
    }
}
