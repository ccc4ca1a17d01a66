// Stand-in for the enums, label interface and event arguments of the chart library (Infragistics.UltraChart.Shared.Styles, .Shared.Events, .Resources, .Core.Layers).
using System;
using System.Collections;
using System.Drawing;

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum ChartType
    {
        ColumnChart,
        BarChart,
        PieChart,
        DoughnutChart,
        FunnelChart,
        ColumnChart3D,
        BarChart3D,
        PieChart3D
    }

    public enum LineDrawStyle
    {
        Solid,
        Dot
    }

    public enum AxisLabelLayoutBehaviors
    {
        None,
        Auto
    }

    public enum TextOrientation
    {
        Horizontal,
        VerticalLeftFacing,
        VerticalRightFacing,
        Custom
    }

    public enum AxisTickStyle
    {
        Smart
    }

    public enum PaintElementType
    {
        SolidFill,
        None
    }

    public enum ColorModels
    {
        Default,
        CustomLinear,
        LinearRange
    }

    public enum ColorScaling
    {
        Normal,
        Increasing,
        Decreasing
    }

    public enum LegendLocation
    {
        Right,
        Bottom
    }

    public enum AxisDataType
    {
        String,
        Numeric
    }

    public enum TooltipStyle
    {
        Custom,
        CustomString
    }

    public enum RulerGenre
    {
        Discrete,
        Continuous
    }

    public enum AxisNumber
    {
        XAxis,
        YAxis
    }

    public class LabelStyle
    {
        public Color FontColor { get; set; } = Color.Black;
        public bool FontSizeBestFit { get; set; }
    }
}

namespace Infragistics.UltraChart.Shared.Events
{
    public class ChartDataInvalidEventArgs : EventArgs
    {
        public string Text { get; set; }
        public Styles.LabelStyle LabelStyle { get; } = new Styles.LabelStyle();
    }

    public delegate void ChartDataInvalidEventHandler(object sender, ChartDataInvalidEventArgs e);
}

namespace Infragistics.UltraChart.Resources
{
    // Turns the values of a label (DATA_VALUE, ITEM_LABEL, SERIES_LABEL, PERCENT_VALUE …) into its text; named in a format string as <KEY> of the chart's LabelHash.
    public interface IRenderLabel
    {
        string ToString(Hashtable context);
    }
}

namespace Infragistics.UltraChart.Core.Layers
{
    public enum SetLabelAxisType
    {
        Automatic
    }
}
