/*
 * Declares two interaction helpers for a series. One finds the bounding box of the series value
 * marker at a world point, and the other finds the exact item index there.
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
using Infragistics.Collections;
using Infragistics.Reveal.Controls.Charts.Util;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal;
using System.Windows;
using Infragistics.Reveal.Controls.Charts.CategorySeriesInteraction;
using System.Collections.Generic;
using System;

namespace Infragistics.Reveal.Controls.Charts
{
    [ObfuscationPrefix("e$")]
    internal interface IVerticalAnchoredCategorySeriesInteractionManager
    {
        /// <summary>
        /// Receives the marker points and the per-marker bounds, the latter as a delegate from an
        /// int index to a Rect, and returns a single Rect for the world point.
        /// </summary>
        Rect GetSeriesValueMarkerBoundingBox(Series target, List<Point> markers, Point world, Func<int, Rect> getMarkerBoundingBox);
        double GetExactItemIndex(Series target, Point world);
    }
}
