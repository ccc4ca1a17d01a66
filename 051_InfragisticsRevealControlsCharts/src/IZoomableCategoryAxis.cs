/*
 * Lets a category axis be zoomed by category range, start category or item span. It also holds
 * maximums for range and span and converts a span or a count into a window zoom value. Num is an
 * alias for double.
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
    
    

    

    internal interface IZoomableCategoryAxis
    {
        Num ZoomToCategoryRange { get; set; }

        Num ZoomToCategoryStart { get; set; }

        Num ZoomToItemSpan { get; set; }



        Num ZoomMaximumCategoryRange { get; set; }



        Num ZoomMaximumItemSpan { get; set; }


        /// <summary>
        /// Both conversions return a Num. The input is a pixel span for this method and a category
        /// count for the next one.
        /// </summary>
        Num GetWindowZoomFromItemSpan(Num pixels);

        Num GetWindowZoomFromCategories(Num categoriesCount);
    }
}
