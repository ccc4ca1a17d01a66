// Stand-in for Infragistics.Win.UltraWinChart.UltraChart: a control that reads the rows of its data source (DataTable, BindingSource, list of objects) and draws them as a column, bar, pie, doughnut or funnel chart with System.Drawing.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Infragistics.UltraChart.Resources;
using Infragistics.UltraChart.Resources.Appearance;
using Infragistics.UltraChart.Shared.Events;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.Win.UltraWinChart
{
    public class UltraChart : Control, ISupportInitialize
    {
        private static readonly Color[] DefaultPalette =
        {
            Color.SteelBlue, Color.DarkOrange, Color.ForestGreen, Color.Firebrick, Color.MediumPurple,
            Color.SaddleBrown, Color.HotPink, Color.Gray, Color.Olive, Color.DarkCyan
        };

        private static readonly Regex Token = new Regex(@"<([A-Za-z_][A-Za-z0-9_]*)(?::([^>]*))?>");

        private object _dataSource;
        private readonly ToolTip _toolTip = new ToolTip();
        private readonly List<KeyValuePair<GraphicsPath, Hashtable>> _hotSpots = new List<KeyValuePair<GraphicsPath, Hashtable>>();
        private string _toolTipText;

        public UltraChart()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            BackColor = Color.White;
        }

        public event ChartDataInvalidEventHandler InvalidDataReceived;

        public ChartType ChartType { get; set; }
        public AxisAppearance Axis { get; } = new AxisAppearance();
        public ColorAppearance ColorModel { get; } = new ColorAppearance();
        public DataAppearance Data { get; } = new DataAppearance();
        public LegendAppearance Legend { get; } = new LegendAppearance();
        public PieChartAppearance PieChart { get; } = new PieChartAppearance();
        public TitleAppearance TitleBottom { get; } = new TitleAppearance();
        public TooltipsAppearance Tooltips { get; } = new TooltipsAppearance();
        public Transform3DAppearance Transform3D { get; } = new Transform3DAppearance();
        public EffectsAppearance Effects { get; } = new EffectsAppearance();
        public CompositeChartAppearance CompositeChart { get; } = new CompositeChartAppearance();
        public ColumnChartAppearance ColumnChart { get; set; } = new ColumnChartAppearance();
        public string EmptyChartText { get; set; } = "No data";
        public bool EnableCrossHair { get; set; }
        // Renderers named in the format strings as <KEY>.
        public Hashtable LabelHash { get; set; }

        public object DataSource
        {
            get => _dataSource;
            set
            {
                if (_dataSource is IBindingList oldList) oldList.ListChanged -= DataSourceListChanged;
                _dataSource = value;
                if (_dataSource is IBindingList newList) newList.ListChanged += DataSourceListChanged;
                Invalidate();
            }
        }

        public void DataBind() => Invalidate();

        public void BeginInit() { }

        public void EndInit() => Invalidate();

        private void DataSourceListChanged(object sender, ListChangedEventArgs e) => Invalidate();

        #region Data

        // The rows of the source become series and its numeric columns items; SwapRowsAndColumns turns this around.
        private class ChartData
        {
            public readonly List<object> Series = new List<object>();
            public readonly List<object> Items = new List<object>();
            public double[,] Values;
        }

        private static bool IsNumeric(Type type)
        {
            type = Nullable.GetUnderlyingType(type) ?? type;
            switch (Type.GetTypeCode(type))
            {
                case TypeCode.Byte: case TypeCode.SByte: case TypeCode.Int16: case TypeCode.UInt16: case TypeCode.Int32:
                case TypeCode.UInt32: case TypeCode.Int64: case TypeCode.UInt64: case TypeCode.Single: case TypeCode.Double: case TypeCode.Decimal:
                    return true;
                default:
                    return false;
            }
        }

        private ChartData ReadData()
        {
            if (_dataSource == null) return null;
            var list = ListBindingHelper.GetList(_dataSource) as IEnumerable;
            if (list == null) return null;
            var properties = ListBindingHelper.GetListItemProperties(_dataSource).Cast<PropertyDescriptor>()
                .Where((p, i) => !Data.ExcludedColumns.Contains(i)).ToList();
            var numeric = properties.Where(p => IsNumeric(p.PropertyType)).ToList();
            var labels = properties.Where(p => !IsNumeric(p.PropertyType)).ToList();
            var rows = list.Cast<object>().ToList();
            if (rows.Count == 0 || numeric.Count == 0) return null;

            var rowLabels = rows.Select((r, i) => labels.Count == 0 ? (object)("Row " + (i + 1))
                : labels.Count == 1 ? labels[0].GetValue(r) : string.Join(" ", labels.Select(p => Convert.ToString(p.GetValue(r))))).ToList();
            var columnLabels = numeric.Select(p => (object)p.Name).ToList();
            var data = new ChartData();
            bool swap = Data.SwapRowsAndColumns;
            data.Series.AddRange(swap ? columnLabels : rowLabels);
            data.Items.AddRange(swap ? rowLabels : columnLabels);
            data.Values = new double[data.Series.Count, data.Items.Count];
            for (int r = 0; r < rows.Count; r++)
                for (int c = 0; c < numeric.Count; c++)
                {
                    var value = numeric[c].GetValue(rows[r]);
                    double number = value == null || value is DBNull ? double.NaN : Convert.ToDouble(value);
                    if (swap) data.Values[c, r] = number; else data.Values[r, c] = number;
                }
            return data;
        }

        #endregion

        #region Labels

        // Fills the <NAME> and <NAME:format> tokens from the context, or from the IRenderLabel kept in LabelHash under NAME.
        private string FormatLabel(string format, Hashtable context)
        {
            if (string.IsNullOrEmpty(format)) return "";
            return Token.Replace(format, m =>
            {
                string name = m.Groups[1].Value, fmt = m.Groups[2].Success ? m.Groups[2].Value : null;
                if (context.ContainsKey(name))
                {
                    var value = context[name];
                    return fmt != null && value is IFormattable f ? f.ToString(fmt, null) : Convert.ToString(value);
                }
                if (LabelHash != null && LabelHash[name] is IRenderLabel renderer) return renderer.ToString(context);
                return "";
            });
        }

        private static Hashtable Context(ChartData data, int series, int item, double percent = double.NaN)
        {
            var context = new Hashtable { ["DATA_ROW"] = series, ["DATA_COLUMN"] = item };
            if (series >= 0) context["SERIES_LABEL"] = data.Series[series];
            if (item >= 0) context["ITEM_LABEL"] = data.Items[item];
            if (series >= 0 && item >= 0) context["DATA_VALUE"] = data.Values[series, item];
            if (!double.IsNaN(percent)) context["PERCENT_VALUE"] = percent;
            return context;
        }

        #endregion

        #region Painting

        private Color ColorAt(int index, int count)
        {
            Color color;
            if (ColorModel.CustomPalette != null && ColorModel.CustomPalette.Length > 0)
                color = ColorModel.CustomPalette[index % ColorModel.CustomPalette.Length];
            else if (ColorModel.ModelStyle != ColorModels.Default)
            {
                float t = count <= 1 ? 0f : (float)index / (count - 1);
                if (ColorModel.Scaling == ColorScaling.Decreasing) t = 1 - t;
                Color a = ColorModel.ColorBegin, b = ColorModel.ColorEnd;
                color = Color.FromArgb((int)(a.R + (b.R - a.R) * t), (int)(a.G + (b.G - a.G) * t), (int)(a.B + (b.B - a.B) * t));
            }
            else
                color = DefaultPalette[index % DefaultPalette.Length];
            return Color.FromArgb(ColorModel.AlphaLevel, color);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (var spot in _hotSpots) spot.Key.Dispose();
            _hotSpots.Clear();
            var g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            try
            {
                var data = ReadData();
                if (data == null)
                {
                    var args = new ChartDataInvalidEventArgs { Text = EmptyChartText };
                    InvalidDataReceived?.Invoke(this, args);
                    DrawMessage(g, args);
                }
                else
                    DrawChart(g, data);
            }
            catch (Exception ex)
            {
                // A data source or label renderer that fails shows its message instead of the chart.
                g.Clear(BackColor);
                DrawMessage(g, new ChartDataInvalidEventArgs { Text = ex.Message });
            }
        }

        private void DrawChart(Graphics g, ChartData data)
        {
            var area = ClientRectangle;
            area.Inflate(-4, -4);
            if (!string.IsNullOrEmpty(TitleBottom.Text))
            {
                int h = TitleBottom.Font.Height + 4;
                var titleRect = new Rectangle(area.Left, area.Bottom - h, area.Width, h);
                using (var format = new StringFormat { Alignment = TitleBottom.HorizontalAlign, LineAlignment = StringAlignment.Center })
                using (var brush = new SolidBrush(ForeColor))
                    g.DrawString(TitleBottom.Text, TitleBottom.Font, brush, titleRect, format);
                area.Height -= h;
            }

            bool pie = ChartType == ChartType.PieChart || ChartType == ChartType.PieChart3D || ChartType == ChartType.DoughnutChart || ChartType == ChartType.FunnelChart;
            bool byItem = !pie && data.Items.Count > 1;
            if (Legend.Visible) area = DrawLegend(g, area, data, pie || !byItem ? data.Series : data.Items);

            switch (ChartType)
            {
                case ChartType.PieChart:
                case ChartType.PieChart3D:
                case ChartType.DoughnutChart:
                    DrawPie(g, area, data, ChartType == ChartType.DoughnutChart);
                    break;
                case ChartType.FunnelChart:
                    DrawFunnel(g, area, data);
                    break;
                default:
                    DrawBars(g, area, data, ChartType == ChartType.BarChart || ChartType == ChartType.BarChart3D, byItem);
                    break;
            }
        }

        private void DrawMessage(Graphics g, ChartDataInvalidEventArgs args)
        {
            if (string.IsNullOrEmpty(args.Text)) return;
            var font = Font;
            if (args.LabelStyle.FontSizeBestFit)
            {
                var size = g.MeasureString(args.Text, font);
                float scale = Math.Min(ClientSize.Width * 0.9f / Math.Max(size.Width, 1), ClientSize.Height * 0.5f / Math.Max(size.Height, 1));
                if (scale > 0) font = new Font(font.FontFamily, Math.Max(1f, font.Size * scale), font.Style);
            }
            using (var format = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
            using (var brush = new SolidBrush(args.LabelStyle.FontColor))
                g.DrawString(args.Text, font, brush, ClientRectangle, format);
            if (font != Font) font.Dispose();
        }

        private Rectangle DrawLegend(Graphics g, Rectangle area, ChartData data, List<object> entries)
        {
            bool bottom = Legend.Location == LegendLocation.Bottom;
            int span = Math.Max(1, Legend.SpanPercentage) * (bottom ? area.Height : area.Width) / 100;
            var box = bottom ? new Rectangle(area.Left, area.Bottom - span, area.Width, span) : new Rectangle(area.Right - span, area.Top, span, area.Height);
            var inner = new Rectangle(box.Left + Legend.Margins.Left, box.Top + Legend.Margins.Top,
                Math.Max(1, box.Width - Legend.Margins.Left - Legend.Margins.Right), Math.Max(1, box.Height - Legend.Margins.Top - Legend.Margins.Bottom));
            if (!Legend.BackgroundColor.IsEmpty)
                using (var brush = new SolidBrush(Color.FromArgb(Legend.AlphaLevel, Legend.BackgroundColor))) g.FillRectangle(brush, inner);
            if (!Legend.BorderColor.IsEmpty && Legend.BorderThickness > 0)
                using (var pen = new Pen(Legend.BorderColor, Legend.BorderThickness)) g.DrawRectangle(pen, inner);
            int line = Legend.Font.Height + 2, x = inner.Left + 2, y = inner.Top + 2;
            using (var text = new SolidBrush(ForeColor))
                for (int i = 0; i < entries.Count; i++)
                {
                    string label = Convert.ToString(entries[i]);
                    int width = (int)g.MeasureString(label, Legend.Font).Width + line + 8;
                    if (bottom && x + width > inner.Right && x > inner.Left + 2) { x = inner.Left + 2; y += line; }
                    using (var brush = new SolidBrush(ColorAt(i, entries.Count))) g.FillRectangle(brush, x, y + 2, line - 4, line - 4);
                    g.DrawString(label, Legend.Font, text, x + line, y);
                    if (bottom) x += width; else y += line;
                }
            if (bottom) area.Height -= span; else area.Width -= span;
            return area;
        }

        private static void NiceScale(double min, double max, out double low, out double high, out double step)
        {
            if (max <= min) max = min + 1;
            double raw = (max - min) / 5, magnitude = Math.Pow(10, Math.Floor(Math.Log10(raw))), fraction = raw / magnitude;
            step = (fraction <= 1 ? 1 : fraction <= 2 ? 2 : fraction <= 5 ? 5 : 10) * magnitude;
            low = Math.Floor(min / step) * step;
            high = Math.Ceiling(max / step) * step;
        }

        private void DrawText(Graphics g, string text, SeriesLabelAppearance style, PointF at, StringAlignment alignment, StringAlignment lineAlignment)
        {
            if (string.IsNullOrEmpty(text)) return;
            float angle = style.Orientation == TextOrientation.VerticalLeftFacing ? -90 : style.Orientation == TextOrientation.VerticalRightFacing ? 90
                : style.Orientation == TextOrientation.Custom ? -style.OrientationAngle : 0;
            var state = g.Save();
            g.TranslateTransform(at.X, at.Y);
            g.RotateTransform(angle);
            using (var format = new StringFormat { Alignment = alignment, LineAlignment = lineAlignment })
            using (var brush = new SolidBrush(style.FontColor))
                g.DrawString(text, style.Font, brush, 0, 0, format);
            g.Restore(state);
        }

        private void DrawBars(Graphics g, Rectangle area, ChartData data, bool horizontal, bool byItem)
        {
            AxisItem category = horizontal ? Axis.Y : Axis.X, value = horizontal ? Axis.X : Axis.Y;
            int categoryRoom = category.Visible ? (category.Extent > 0 ? category.Extent : 60) : 0;
            int valueRoom = value.Visible ? (value.Extent > 0 ? value.Extent : horizontal ? 20 : 50) : 0;
            var plot = horizontal
                ? new Rectangle(area.Left + categoryRoom, area.Top, area.Width - categoryRoom, area.Height - valueRoom)
                : new Rectangle(area.Left + valueRoom, area.Top, area.Width - valueRoom, area.Height - categoryRoom);
            if (plot.Width < 10 || plot.Height < 10) return;
            var back = Axis.PE != null && Axis.PE.ElementType != PaintElementType.None ? Axis.PE.Fill : Axis.BackColor;
            if (!back.IsEmpty) using (var brush = new SolidBrush(back)) g.FillRectangle(brush, plot);

            double min = 0, max = 0;
            foreach (var v in data.Values) if (!double.IsNaN(v)) { min = Math.Min(min, v); max = Math.Max(max, v); }
            NiceScale(min, max, out double low, out double high, out double step);
            float Position(double v) => horizontal
                ? plot.Left + (float)((v - low) / (high - low) * plot.Width)
                : plot.Bottom - (float)((v - low) / (high - low) * plot.Height);

            // Value axis: grid lines and tick labels.
            var grid = value.MajorGridLines;
            string valueFormat = value.Labels.ItemFormatString.Contains("<ITEM_LABEL") ? "<DATA_VALUE:0.##>" : value.Labels.ItemFormatString;
            using (var pen = new Pen(Color.FromArgb(grid.AlphaLevel, grid.Color.IsEmpty ? Color.Gainsboro : grid.Color)) { DashStyle = grid.DrawStyle == LineDrawStyle.Dot ? DashStyle.Dot : DashStyle.Solid })
                for (double t = low; t <= high + step / 2; t += step)
                {
                    float p = Position(t);
                    if (grid.Visible) { if (horizontal) g.DrawLine(pen, p, plot.Top, p, plot.Bottom); else g.DrawLine(pen, plot.Left, p, plot.Right, p); }
                    if (value.Visible && value.Labels.Visible)
                    {
                        string text = FormatLabel(valueFormat, new Hashtable { ["DATA_VALUE"] = t });
                        if (horizontal) DrawText(g, text, value.Labels, new PointF(p, plot.Bottom + 2), StringAlignment.Center, StringAlignment.Near);
                        else DrawText(g, text, value.Labels, new PointF(plot.Left - 3, p), StringAlignment.Far, StringAlignment.Center);
                    }
                }

            // Categories: one group per series, one bar per item.
            int groups = data.Series.Count, bars = data.Items.Count;
            float groupSize = (horizontal ? plot.Height : plot.Width) / (float)groups;
            float barSize = groupSize * 0.8f / bars;
            float zero = Position(Math.Max(low, Math.Min(high, 0)));
            var texts = ColumnChart.ChartText.Where(t => t.Visible).ToList();
            for (int s = 0; s < groups; s++)
            {
                float groupStart = (horizontal ? plot.Top : plot.Left) + s * groupSize;
                for (int i = 0; i < bars; i++)
                {
                    double v = data.Values[s, i];
                    if (double.IsNaN(v)) continue;
                    float start = groupStart + groupSize * 0.1f + i * barSize, p = Position(v);
                    var rect = horizontal
                        ? RectangleF.FromLTRB(Math.Min(zero, p), start, Math.Max(zero, p), start + barSize)
                        : RectangleF.FromLTRB(start, Math.Min(zero, p), start + barSize, Math.Max(zero, p));
                    using (var brush = new SolidBrush(ColorAt(byItem ? i : s, byItem ? bars : groups))) g.FillRectangle(brush, rect);
                    var path = new GraphicsPath();
                    path.AddRectangle(rect);
                    _hotSpots.Add(new KeyValuePair<GraphicsPath, Hashtable>(path, Context(data, s, i)));
                    foreach (var t in texts.Where(t => (t.Row == -2 || t.Row == s) && (t.Column == -2 || t.Column == i)))
                        using (var brush = new SolidBrush(ForeColor))
                            g.DrawString(FormatLabel(t.ItemFormatString, Context(data, s, i)), t.ChartTextFont, brush,
                                horizontal ? new PointF(rect.Right + 2, rect.Top) : new PointF(rect.Left, rect.Top - t.ChartTextFont.Height));
                    if (category.Visible && category.Labels.Visible && bars > 1)
                    {
                        string itemText = FormatLabel(category.Labels.ItemFormatString, Context(data, s, i));
                        float middle = start + barSize / 2;
                        if (horizontal) DrawText(g, itemText, category.Labels, new PointF(plot.Left - 3, middle), StringAlignment.Far, StringAlignment.Center);
                        else if (category.Labels.Orientation == TextOrientation.Horizontal) DrawText(g, itemText, category.Labels, new PointF(middle, plot.Bottom + 2), StringAlignment.Center, StringAlignment.Near);
                        else DrawText(g, itemText, category.Labels, new PointF(middle, plot.Bottom + 2), StringAlignment.Far, StringAlignment.Center);
                    }
                }
                var seriesLabels = category.Labels.SeriesLabels;
                if (category.Visible && seriesLabels.Visible)
                {
                    string format = string.IsNullOrEmpty(seriesLabels.FormatString) ? "<SERIES_LABEL>" : seriesLabels.FormatString;
                    string text = FormatLabel(format, Context(data, s, -1));
                    float middle = groupStart + groupSize / 2;
                    if (horizontal) DrawText(g, text, seriesLabels, new PointF(area.Left + 2, middle), StringAlignment.Near, StringAlignment.Center);
                    else DrawText(g, text, seriesLabels, new PointF(middle, bars > 1 ? area.Bottom - seriesLabels.Font.Height : plot.Bottom + 2),
                        seriesLabels.Orientation == TextOrientation.Horizontal ? StringAlignment.Center : StringAlignment.Far, StringAlignment.Center);
                }
            }
            using (var pen = new Pen(Color.DimGray, Math.Max(1, category.LineThickness)))
                if (horizontal) g.DrawLine(pen, zero, plot.Top, zero, plot.Bottom); else g.DrawLine(pen, plot.Left, zero, plot.Right, zero);
        }

        private void DrawPie(Graphics g, Rectangle area, ChartData data, bool doughnut)
        {
            double total = 0;
            for (int s = 0; s < data.Series.Count; s++) if (data.Values[s, 0] > 0) total += data.Values[s, 0];
            if (total <= 0) return;
            int diameter = (int)(Math.Min(area.Width * 0.6, area.Height * 0.75));
            if (diameter < 10) return;
            var pie = new Rectangle(area.Left + (area.Width - diameter) / 2, area.Top + (area.Height - diameter) / 2, diameter, diameter);
            float angle = -90;
            using (var text = new SolidBrush(ForeColor))
                for (int s = 0; s < data.Series.Count; s++)
                {
                    double v = data.Values[s, 0];
                    if (!(v > 0)) continue;
                    float sweep = (float)(v / total * 360);
                    var path = new GraphicsPath();
                    path.AddPie(pie, angle, Math.Max(sweep, 0.01f));
                    using (var brush = new SolidBrush(ColorAt(s, data.Series.Count))) g.FillPath(brush, path);
                    var context = Context(data, s, 0, v / total * 100);
                    context["ITEM_LABEL"] = data.Series[s];
                    _hotSpots.Add(new KeyValuePair<GraphicsPath, Hashtable>(path, context));
                    double middle = (angle + sweep / 2) * Math.PI / 180;
                    float radius = diameter / 2f + 8, cx = pie.Left + diameter / 2f, cy = pie.Top + diameter / 2f;
                    var at = new PointF(cx + (float)(Math.Cos(middle) * radius), cy + (float)(Math.Sin(middle) * radius));
                    using (var format = new StringFormat { Alignment = Math.Cos(middle) >= 0 ? StringAlignment.Near : StringAlignment.Far, LineAlignment = StringAlignment.Center })
                        g.DrawString(FormatLabel(PieChart.Labels.FormatString, context), Font, text, at, format);
                    angle += sweep;
                }
            if (doughnut)
                using (var brush = new SolidBrush(BackColor))
                    g.FillEllipse(brush, pie.Left + diameter / 4f, pie.Top + diameter / 4f, diameter / 2f, diameter / 2f);
        }

        private void DrawFunnel(Graphics g, Rectangle area, ChartData data)
        {
            double max = 0;
            for (int s = 0; s < data.Series.Count; s++) if (data.Values[s, 0] > max) max = data.Values[s, 0];
            if (max <= 0) return;
            float height = area.Height / (float)data.Series.Count, middle = area.Left + area.Width * 0.4f;
            using (var text = new SolidBrush(ForeColor))
                for (int s = 0; s < data.Series.Count; s++)
                {
                    double v = data.Values[s, 0];
                    if (!(v > 0)) continue;
                    float width = (float)(v / max * area.Width * 0.75);
                    var rect = new RectangleF(middle - width / 2, area.Top + s * height + 1, width, height - 2);
                    using (var brush = new SolidBrush(ColorAt(s, data.Series.Count))) g.FillRectangle(brush, rect);
                    var context = Context(data, s, 0);
                    context["ITEM_LABEL"] = data.Series[s];
                    var path = new GraphicsPath();
                    path.AddRectangle(rect);
                    _hotSpots.Add(new KeyValuePair<GraphicsPath, Hashtable>(path, context));
                    g.DrawString(Convert.ToString(data.Series[s]), Font, text, area.Left + area.Width * 0.8f, rect.Top);
                }
        }

        #endregion

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            var spot = _hotSpots.FirstOrDefault(s => s.Key.IsVisible(e.Location));
            string text;
            try
            {
                text = spot.Value == null ? null : FormatLabel(Tooltips.FormatString, spot.Value);
            }
            catch (Exception)
            {
                text = null;
            }
            if (text == _toolTipText) return;
            _toolTipText = text;
            _toolTip.SetToolTip(this, text);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                DataSource = null;
                _toolTip.Dispose();
                foreach (var spot in _hotSpots) spot.Key.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
