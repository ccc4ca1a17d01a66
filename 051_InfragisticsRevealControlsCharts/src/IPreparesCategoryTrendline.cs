/*
 * Separates computing a category trendline from drawing it. PrepareLine works from a trendline
 * host, preparation parameters, a values holder and an offset. PrepareLineCore produces the points
 * from a value column.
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
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using Infragistics.Collections;
using Infragistics.Reveal.Controls.Charts.Util;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// This interface is used to separate trendline preparation from trendline plumbing
    /// </summary>
    internal interface IPreparesCategoryTrendline
    {
        void PrepareLine(IHasCategoryTrendline trendlineHost, PreparationParams p, ValuesHolder h, double offset);

        /// <summary>
        /// This method returns void, so its output has to go into the caller's flattenedPoints
        /// list. The x and y scaling arrive as Func&lt;double, double&gt; delegates, which keeps
        /// the method free of axis types.
        /// </summary>
        void PrepareLineCore(List<Point> flattenedPoints, TrendLineType trendLineType, IList<double> valueColumn, int period, Func<double, double> GetScaledXValue, Func<double, double> GetScaledYValue, TrendResolutionParams trendResolutionParams);
    }
}
