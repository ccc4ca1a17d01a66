using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Controls.Charts;

namespace BravoBex.FancyCharts.Common
{
    /// <summary>
    /// One reading of a part at a date; X and Y are its grid coordinates in the surface chart.
    /// </summary>
    public class DataPoint
    {
        public DataPoint(DateTime periodDate, string partId, double value)
        {
            PeriodDate = periodDate;
            PartId = partId;
            Value = value;
        }

        public DateTime PeriodDate { get; set; }
        public string PartId { get; set; }
        public double Value { get; set; }
        public double X { get; set; }
        public double Y { get; set; }
    }

    /// <summary>
    /// One stock movement of a part with its running totals, as charted in InvTransHistoryChart.
    /// ZeroValue is what a hidden series is pointed at.
    /// </summary>
    public class InvTransHistoryDataPoint
    {
        public DateTime oDate { get; set; }
        public decimal TransQty { get; set; }
        public decimal TransUnitCost { get; set; }
        public decimal TransCost { get; set; }
        public decimal RunningQty { get; set; }
        public decimal RunningTotCost { get; set; }
        public decimal ZeroValue { get; set; }
        public string ToolTip { get; set; }
        public string ToolTipTransQty { get; set; }
        public string ToolTipRunningQty { get; set; }
        public string ToolTipTransUnitCost { get; set; }
        public string ToolTipRunningTotCost { get; set; }
    }

    /// <summary>
    /// Unit-cost statistics of one part, as charted in InventoryStatsChart.
    /// </summary>
    public class InvStatsDataPoint
    {
        public string Part { get; set; }
        public decimal TotTrxs { get; set; }
        public decimal MinTotUnitCost { get; set; }
        public decimal AvgTotUnitCost { get; set; }
        public decimal MaxTotUnitCost { get; set; }
        public decimal StdDevTotUnitCost { get; set; }
        public decimal DiffMinMax { get; set; }
    }

    /// <summary>
    /// An item of a category chart with several series. Its callers are not in the code, so it
    /// declares no values yet.
    /// </summary>
    public class GenericDataPointMultipleSeries
    {
    }

    /// <summary>
    /// The major tickmarks of a chart axis as drawn, with the figures InvTransHistoryChart derives.
    /// </summary>
    public class AxisInfo
    {
        public List<double> AxisMayorVales { get; set; } = new List<double>();
        public double MinValue { get; set; }
        public double MaxValue { get; set; }
        public int TotalMarks { get; set; }
        public int TotalMarksAboveZero { get; set; }
        public int TotalMarksBelowZero { get; set; }
        public double Interval { get; set; }
    }

    /// <summary>
    /// Tickmarks given as a fixed list, used to align the zero of two axes.
    /// </summary>
    public class CustomTickmarkValues : TickmarkValues
    {
        private readonly List<double> _values;

        public CustomTickmarkValues(List<double> values)
        {
            _values = values;
        }

        public override IEnumerable<double> MajorValues() => _values;
    }
}
