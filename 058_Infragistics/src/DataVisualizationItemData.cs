/*
 * Holds one charted data point as a set of settable properties: colors, date, key, price values,
 * plot coordinates, labels and type tags. Series bind to these properties by name, as
 * FinancialVisualization does with "OpenValue" through "CloseValue", and RVDataChart reads Index
 * and Title back from selected and listed items.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class DataVisualizationItemData
    {
        public int Color { get; set; }
        public int HighlightedColor { get; set; }
        public object Date { get; set; }
        public string Key { get; set; }
        public int ChartIndex { get; set; }
        public double CloseValue { get; set; }
        /// <summary>
        /// RVDataChart compares this with a row index when matching selections and returns it from
        /// FindIndexForValue, so it is read as a row number rather than a list position.
        /// </summary>
        public int Index { get; set; }
        public double Value { get; set; }
        public double HighlightedValue { get; set; }
        public bool HasHighlightedValues { get; set; }
        public string Label { get; set; }
        public string Name { get; set; }
        public string Title { get; set; }
        public double LowValue { get; set; }
        public double HighValue { get; set; }
        public double OpenValue { get; set; }
        public double RadiusValue { get; set; }
        public double VolumeValue { get; set; }
        public double XValue { get; set; }
        public double YValue { get; set; }
        public object ExtraData { get; set; }
        public CombinedDataItemType DataItemType { get; set; }
        public VisualizationType SeriesVisualizationType { get; set; }

        public DataVisualizationItemData()
        {
        }
    }
}
