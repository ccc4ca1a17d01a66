/*
 * Declares a single operation that turns a double into a shortened label string.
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
    
    

    

    internal interface INumberAbbreviator
    {

        /// <summary>
        /// The number arrives together with the caller's GetLabelForItemHandler. This gives the
        /// implementation the caller's label formatting when it builds the returned string.
        /// </summary>
        string Abbreviate(double num, GetLabelForItemHandler getLabelForItem);
    }
}
