/*
 * Decides by chart type how a chartex chart is serialized: whether axes and axis ids are written,
 * and which namespace URI the chart uses. Seven types map to one of three namespaces.
 */
using Infragistics.Reveal.Documents.Excel.Charts;
using System;
using System.ComponentModel.Design;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    internal class ChartExUtils
    {
        public static bool SerializeAxes(ChartType chartType)
        {
            // Box-and-whisker, sunburst and treemap skip axes. Every other type returns true,
            // including types that have no chartex namespace below.
            if (chartType == ChartType.BoxAndWhisker ||
                chartType == ChartType.Sunburst ||
                chartType == ChartType.Treemap)
            {
                return false;
            }

            return true;
        }

        public static bool SerializeAxisIds(ChartType chartType)
        {
            // Uses the same three types as SerializeAxes, so axes and their ids are either both
            // written or both skipped.
            if (chartType == ChartType.BoxAndWhisker ||
                chartType == ChartType.Sunburst ||
                chartType == ChartType.Treemap)
            {
                return false;
            }

            return true;
        }

        public static string GetNamespaceName(ChartType chartType)
        {
            switch (chartType)
            {
                // Box-and-whisker, Pareto, histogram, sunburst, treemap and waterfall all share
                // one namespace. Funnel and region map each have their own.
                case ChartType.BoxAndWhisker:
                case ChartType.Pareto:
                case ChartType.Histogram:
                case ChartType.Sunburst:
                case ChartType.Treemap:
                case ChartType.Waterfall:
                    return "http://schemas.microsoft.com/office/drawing/2015/9/8/chartex";

                case ChartType.Funnel:
                    return "http://schemas.microsoft.com/office/drawing/2015/10/21/chartex";

                case ChartType.RegionMap:
                    return "http://schemas.microsoft.com/office/drawing/2016/5/10/chartex";
            }

            // Any type outside the seven listed returns an empty string rather than null.
            return String.Empty;
        }
    }
}
