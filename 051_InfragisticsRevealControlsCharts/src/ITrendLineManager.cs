/*
 * Declares a trendline renderer that exposes a Polyline. It attaches the line to a root canvas for
 * an owning series and rasterizes prepared points into it, and it can clear the points, reset the
 * line or detach it. It also receives data source change notices and property changes.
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
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Shapes;
using Infragistics.Collections;
using Infragistics.Reveal.Controls.Charts.Util;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal;




using global::Infragistics.Collections;


using Num = System.Double;   // IGNORE










#pragma warning disable 0169, 0414, 1591
namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// This interface is used to separate (easier testing of and myopic dependence on) the trendline rendering from the preparation.
    /// </summary>
    [ObfuscationPrefix("g$")]
    internal interface ITrendLineManager
    {
        TrendLineManagerType ManagerType { get; }
        Polyline TrendPolyline { get; }

        void RasterizeTrendLine(List<Point> trendPoints);

        /// <summary>
        /// This overload also receives a Clipper along with the trend points, while the other
        /// overload takes the points alone.
        /// </summary>
        void RasterizeTrendLine(List<Point> trendPoints, Clipper clipper);

        void AttachPolyLine(Canvas rootCanvas, Series owner);
        
        void Detach();

        void ClearPoints();

        void Reset();

        void DataUpdated(FastItemsSourceEventAction action, int position, int count, string propertyName);

        /// <summary>
        /// Returns a bool to the caller with the sender, property name and old and new values,
        /// unlike DataUpdated, which returns void.
        /// </summary>
        bool PropertyUpdated(object sender, string propertyName, object oldValue, object newValue);
    }
}
