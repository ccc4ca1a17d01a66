// Stand-in for the appearance objects of the chart library (Infragistics.UltraChart.Resources.Appearance): axes, labels, colours, legend, titles, tooltips and the composite-chart parts the callers set.
using System.Collections.Generic;
using System.Drawing;
using Infragistics.UltraChart.Core.Layers;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class PaintElement
    {
        public PaintElementType ElementType { get; set; }
        public Color Fill { get; set; }
    }

    public class GradientEffect
    {
    }

    public class EffectsAppearance
    {
        public List<GradientEffect> Effects { get; } = new List<GradientEffect>();
    }

    public class AxisAppearance
    {
        public Color BackColor { get; set; }
        public PaintElement PE { get; set; }
        public AxisItem X { get; } = new AxisItem();
        public AxisItem X2 { get; } = new AxisItem { Visible = false };
        public AxisItem Y { get; } = new AxisItem();
        public AxisItem Y2 { get; } = new AxisItem { Visible = false };
        public AxisItem Z { get; } = new AxisItem { Visible = false };
        public AxisItem Z2 { get; } = new AxisItem { Visible = false };
    }

    public class AxisItem
    {
        public string Key { get; set; }
        public bool Visible { get; set; } = true;
        // Room in pixels kept for the axis labels; 0 lets the chart choose.
        public int Extent { get; set; }
        public int LineThickness { get; set; } = 1;
        public double TickmarkInterval { get; set; }
        public AxisTickStyle TickmarkStyle { get; set; }
        public AxisDataType DataType { get; set; }
        public AxisNumber OrientationType { get; set; }
        public SetLabelAxisType SetLabelAxisType { get; set; }
        public TimeAxisAppearance TimeAxisStyle { get; set; }
        public AxisLabelAppearance Labels { get; } = new AxisLabelAppearance();
        public GridLinesAppearance MajorGridLines { get; } = new GridLinesAppearance { Visible = true, Color = Color.Gainsboro };
        public GridLinesAppearance MinorGridLines { get; } = new GridLinesAppearance { Color = Color.LightGray };
        public AxisMargins Margin { get; } = new AxisMargins();
    }

    public class LabelLayout
    {
        public AxisLabelLayoutBehaviors Behavior { get; set; }
    }

    public class SeriesLabelAppearance
    {
        public bool Visible { get; set; } = true;
        public string FormatString { get; set; } = "<SERIES_LABEL>";
        public Font Font { get; set; } = new Font("Verdana", 7f);
        public Color FontColor { get; set; } = Color.Black;
        public StringAlignment HorizontalAlign { get; set; }
        public StringAlignment VerticalAlign { get; set; }
        public TextOrientation Orientation { get; set; }
        public int OrientationAngle { get; set; }
        public LabelLayout Layout { get; } = new LabelLayout();
    }

    public class AxisLabelAppearance : SeriesLabelAppearance
    {
        public string ItemFormatString { get; set; } = "<ITEM_LABEL>";
        public SeriesLabelAppearance SeriesLabels { get; } = new SeriesLabelAppearance();
    }

    public class GridLinesAppearance
    {
        public bool Visible { get; set; }
        public Color Color { get; set; }
        public byte AlphaLevel { get; set; } = 255;
        public LineDrawStyle DrawStyle { get; set; }
    }

    public class AxisMargins
    {
        public AxisMargin Near { get; } = new AxisMargin();
        public AxisMargin Far { get; } = new AxisMargin();
    }

    public class AxisMargin
    {
        public double Value { get; set; }
    }

    public class TimeAxisAppearance
    {
        public RulerGenre TimeAxisStyle { get; set; }
    }

    public class ColorAppearance
    {
        public byte AlphaLevel { get; set; } = 255;
        public Color ColorBegin { get; set; } = Color.Blue;
        public Color ColorEnd { get; set; } = Color.Red;
        public Color[] CustomPalette { get; set; }
        public ColorModels ModelStyle { get; set; }
        public ColorScaling Scaling { get; set; }
    }

    public class DataAppearance
    {
        internal readonly HashSet<int> ExcludedColumns = new HashSet<int>();

        public bool SwapRowsAndColumns { get; set; }
        public bool ZeroAligned { get; set; }

        // Leaves the data source's column at this position (0-based) out of the chart, or brings it back.
        public void IncludeColumn(int column, bool include)
        {
            if (include) ExcludedColumns.Remove(column); else ExcludedColumns.Add(column);
        }
    }

    public class LegendMargins
    {
        public int Left { get; set; }
        public int Top { get; set; }
        public int Right { get; set; }
        public int Bottom { get; set; }
    }

    public class LegendAppearance
    {
        public bool Visible { get; set; }
        public LegendLocation Location { get; set; }
        public int SpanPercentage { get; set; } = 25;
        public byte AlphaLevel { get; set; } = 255;
        public Color BackgroundColor { get; set; }
        public Color BorderColor { get; set; }
        public int BorderThickness { get; set; } = 1;
        public Font Font { get; set; } = new Font("Microsoft Sans Serif", 7.8f);
        public LegendMargins Margins { get; } = new LegendMargins();
    }

    public class PieLabelAppearance
    {
        public string FormatString { get; set; } = "<ITEM_LABEL>";
    }

    public class PieChartAppearance
    {
        public PieLabelAppearance Labels { get; } = new PieLabelAppearance();
    }

    public class TitleAppearance
    {
        public string Text { get; set; } = "";
        public Font Font { get; set; } = new Font("Microsoft Sans Serif", 8.25f);
        public StringAlignment HorizontalAlign { get; set; }
    }

    public class TooltipsAppearance
    {
        public TooltipStyle Format { get; set; }
        public string FormatString { get; set; } = "<DATA_VALUE:00.##>";
        public Color HighlightFillColor { get; set; }
        public Color HighlightOutlineColor { get; set; }
    }

    public class Transform3DAppearance
    {
        public float XRotation { get; set; }
        public float YRotation { get; set; }
        public float ZRotation { get; set; }
        public float Scale { get; set; }
    }

    public class ChartTextAppearance
    {
        public bool Visible { get; set; }
        // -2 stands for every row or column.
        public int Row { get; set; }
        public int Column { get; set; }
        public string ItemFormatString { get; set; } = "<DATA_VALUE:00.##>";
        public Font ChartTextFont { get; set; } = new Font("Arial", 7f);
        public bool ClipText { get; set; } = true;
    }

    public class ColumnChartAppearance
    {
        public int ColumnSpacing { get; set; }
        public List<ChartTextAppearance> ChartText { get; } = new List<ChartTextAppearance>();
    }

    public class ChartArea
    {
        public string Key { get; set; }
        public PaintElement PE { get; set; }
        public PaintElement GridPE { get; set; }
        public List<AxisItem> Axes { get; } = new List<AxisItem>();
    }

    public class ChartLayerAppearance
    {
        public string Key { get; set; }
        public ChartType ChartType { get; set; }
    }

    public class CompositeChartAppearance
    {
        public List<ChartArea> ChartAreas { get; } = new List<ChartArea>();
        public List<ChartLayerAppearance> ChartLayers { get; } = new List<ChartLayerAppearance>();
    }
}
