/*
 * Grid cell that draws a small category chart from the SparklineData set as its Data. All values
 * except the last form one series in the theme's "none" color. The last two values form a second
 * series in the item's value color, so the final step is drawn in that color. Bar items are drawn
 * as columns and others as areas. Axis lines and labels are hidden, zoom is off, and the left axis
 * spans the data's minimum to maximum. The cell handles pointer input itself and reports clicks to
 * Delegate.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class SparklineCell : CPGridViewCellBase
    {
        CategoryChart _chart;
        SparklineData _item;

        [WeakAttribute]
        public GridVisualizationCellDelegate Delegate;

        public SparklineCell(String contextId, String identifier, Boolean skipRender) : base(contextId, identifier)
        {
            _chart = new CategoryChart(ContextId);

            _chart.AddViewClicked((x, y) => { HandleClick(x, y); });
            _chart.SkipRender = skipRender;
            _chart.SetZoomType(ZoomType.None);

            _chart.AxisLineThickness = 0f;
            _chart.MajorAxisLineThickness = 0f;
            _chart.YAxisLeftLabelsHidden = true;
            _chart.XAxisBottomLabelsHidden = true;
            AddSubview(_chart);
        }

        public override void SizeChanged(Double w, Double h)
        {
            base.SizeChanged(w, h);
            MeasureView(_chart, 0, 0, w, h);
        }

        public void SetItem(DashboardTheme theme, Boolean animate, float animationDuration)
        {
            // Data must already hold a SparklineData. The chart is cleared first, so repeated
            // calls do not stack series.
            _item = (SparklineData)Data;
            ResetChart();

            if (animate)
            {
                // When animating, the series are added inside the animation callback; otherwise
                // they are added and drawn at once with no animation.
                _chart.Animate(() => { UpdateValueOnItem(theme); }, animationDuration);
            }
            else
            {
                UpdateValueOnItem(theme);
                _chart.Update(false);
            }
        }

        protected override void HandleClick(double x, double y)
        {
            // Reports the cell's Path, with null and false as the other arguments.
            Delegate?.CellClicked(null, Path, false);
        }

        private void ResetChart()
        {
            _chart.RemoveAllSeries();
            _chart.ClearLabels();
        }

        private void UpdateValueOnItem(DashboardTheme theme)
        {
            var noneColorNative = theme.ResolveNativeColor(theme.CFNoneColor);
            var lastColorNative = _item.valueColor;
            var values = _item.values;
            var count = values.Length;

            var itemType = _item.chartType == DashboardChartType.Bar ? CategoryDataItemType.Column : CategoryDataItemType.Area;

            _chart.AddSeries(GetPreviousValues(values, count), _item.labels, itemType, noneColorNative, YAxisLocation.Left, null, "sparklinePrev");
            _chart.AddSeries(GetLastValues(values, count), _item.labels, itemType, lastColorNative, YAxisLocation.Left, null, "sparklineLast");

            _chart.MarkerStrokeColor = theme.ResolveNativeColor(theme.WidgetBackgroundColor);
            SetLeftAxisMinMaxValues(values, count);
        }

        /// <summary>
        /// Sets marker strokes to the cell's background color, unlike SetItem, which uses the
        /// theme's widget background.
        /// </summary>
        public void UpdateCellBackgroundColor()
        {
            _chart.MarkerStrokeColor = GetBackgroundColor();
            _chart.Update(false);
        }

        /// <summary>
        /// For [3,5,4,6] this returns [3,5,4,NaN]. An empty input gives an empty array.
        /// </summary>
        private static Double[] GetPreviousValues(Double[] values, int valueCount)
        {
            var series1Data = new Double[valueCount];
            for (int i = 0, j = valueCount - 1; i < j; i++)
            {
                series1Data[i] = values[i];
            }
            if (valueCount > 0)
            {
                series1Data[valueCount - 1] = Double.NaN;
            }
            return series1Data;
        }

        /// <summary>
        /// For [3,5,4,6] this returns [NaN,NaN,4,6]. Index count−2 is shared with the previous
        /// series, so the two series meet there. A single value [7] gives [7].
        /// </summary>
        private static Double[] GetLastValues(Double[] values, int valueCount)
        {
            var series2Data = new Double[valueCount];
            for (int i = 0, j = valueCount - 2; i < j; i++)
            {
                series2Data[i] = Double.NaN;
            }
            if (valueCount > 0)
            {
                series2Data[valueCount - 1] = values[valueCount - 1];
            }
            if (valueCount > 1)
            {
                series2Data[valueCount - 2] = values[valueCount - 2];
            }
            return series2Data;
        }

        /// <summary>
        /// Scans for the minimum and maximum: [3,5,4,6] gives 3 and 6. With no values, both stay
        /// NaN.
        /// </summary>
        private void SetLeftAxisMinMaxValues(Double[] values, int valueCount)
        {
            Double leftAxisMin = Double.NaN, leftAxisMax = Double.NaN;
            if (valueCount > 0)
            {
                for (int i = 0, j = valueCount; i < j; i++)
                {
                    Double num = values[i];
                    if (Double.IsNaN(leftAxisMin) || leftAxisMin > num)
                    {
                        leftAxisMin = num;
                    }
                    if (Double.IsNaN(leftAxisMax) || leftAxisMax < num)
                    {
                        leftAxisMax = num;
                    }
                }
            }
            _chart.LeftAxisMin = leftAxisMin;
            _chart.LeftAxisMax = leftAxisMax;
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        /// <summary>
        /// Returning true claims every pointer-down for this cell.
        /// </summary>
        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {
            return true;
        }

        void HandleChartClick(double x, double y)
        {
            HandleClick(x, y);
        }
    }
}
