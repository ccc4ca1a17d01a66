/*
 * Builds scatter or bubble chart series from a data table. ProcessData walks the numeric columns
 * in groups of two (x, y) or, for bubble charts, three (x, y, radius). It turns each group into
 * one series of items, up to MaxNumberOfSeries, and colours each series through the widget
 * delegate. The first group's column indices and labels feed the axis titles and the tooltip
 * formatting. Hit testing finds the item nearest the pointer across the series and shows a
 * crosshair for it. The legend is left out for scatter charts with at most one series.
 */
using System;
using System.Linq;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using NativeColor = System.Windows.Media.Color;

namespace Infragistics
{
    public class ScatterDataChartVisualization : CategoryDataChartVisualization
    {
        public static double BUBBLE_RADIUS_MINIMUM = 15;
        public static double BUBBLE_RADIUS_MAXIMUM = 150;

        /// <summary>
        /// These labels are taken from the first column group only. _categoryLabel is set again on
        /// every series.
        /// </summary>
        private string _xColumnLabel;
        private string _yColumnLabel;
        private string _radiusColumnLabel;
        private string _categoryLabel;

        /// <summary>
        /// Indices of the first group's columns; tooltips format every series with these columns'
        /// specs.
        /// </summary>
        private int _xColumnIndex;
        private int _yColumnIndex;
        private int _radiusColumnIndex;
        /// <summary>
        /// Number of series added by the last ProcessData; ShowLegend reads it.
        /// </summary>
        private int _displayedSeries;

        /// <summary>
        /// Overwritten on every series in ProcessData, so the axes use the last group's columns.
        /// </summary>
        private NumberFormattingSpec _xFormattingSpec;
        private NumberFormattingSpec _yFormattingSpec;

        /// <summary>
        /// These lists are cleared at the start of ProcessData and then gain one entry per series.
        /// The category list gains entries only when the data spec has a category.
        /// </summary>
        private CPList _categoryLabelList;
        private CPList _xColumnIndexList;
        private CPList _yColumnIndexList;
        private CPList _radiusColumnIndexList;

        /// <summary>
        /// True after ProcessData when at least one series was added.
        /// </summary>
        private Boolean _hasValidColumns;

        private VisualizationType _vizType;
        
        public ScatterDataChartVisualization(string contextId, VisualizationType vizType)
            : base(contextId)
        {
            _vizType = vizType;

            _xColumnIndexList = new CPList();
            _yColumnIndexList = new CPList();
            _radiusColumnIndexList = new CPList();
            _categoryLabelList = new CPList();
        }

        protected override void AfterCloseTooltip(bool isClickTooltip)
        {
            HideScatterCrosshairLayer();
        }

        /// <summary>
        /// Creates one item per x value, so yArray and labels must be at least as long as xArray.
        /// rArray is indexed only for bubble charts; scatter items get radius 1. A row whose label
        /// is null gets an empty Label and Name instead of the series title.
        /// </summary>
        private CPList CreateScatterDataItems(double[] xArray, double[] yArray, double[] rArray, object[] labels,
            String key, String title, int color)
        {
            CPList items = new CPList();

            for (int i = 0; i < xArray.Length; i++)
            {
                DataVisualizationItemData dataItem = new DataVisualizationItemData();
                dataItem.Index = i;
                dataItem.ChartIndex = i;
                dataItem.Key = key;
                dataItem.DataItemType = (_vizType == VisualizationType.BubbleChart) ?
                    CombinedDataItemType.Bubble : CombinedDataItemType.Scatter;
                dataItem.SeriesVisualizationType = _vizType;
                dataItem.XValue = xArray[i];
                dataItem.YValue = yArray[i];
                dataItem.RadiusValue = (_vizType == VisualizationType.BubbleChart) ? rArray[i] : 1;
                dataItem.Color = color;

                if (labels[i] != null)
                {
                    dataItem.Label = title;
                    dataItem.Name = title;
                }
                else
                {
                    dataItem.Label = "";
                    dataItem.Name = "";
                }

                dataItem.Title = (String)labels[i];

                items.Add(dataItem);
            }

            return items;
        }

        protected override CPList ExtractCategoryToolTipInfo(Object tooltipsObject)
        {
            // Returns null unless it is given a non-empty CPList; only the first tooltip entry is
            // used.
            if (tooltipsObject is CPList)
            {
                CPList tooltips = (CPList)tooltipsObject;
                CPList tooltipPopupItems = new CPList();

                if (tooltips.Count > 0)
                {
                    TooltipItem tooltip = (TooltipItem)tooltips[0];

                    Infragistics.ReportPlus.DashboardModel.ScatterVisualizationDataSpec visualizationDataSpec =
                        (Infragistics.ReportPlus.DashboardModel.ScatterVisualizationDataSpec)this.WidgetWrapper.Widget.VisualizationDataSpec;

                    // A category line is shown only when a category label exists and the
                    // category's identifier differs from the name of the label column.
                    if (_categoryLabel != null && !_categoryLabel.Equals("") && visualizationDataSpec.Category.Identifier != DataTableResultHelper.GetColumnAtIndex(this.WidgetWrapper.Data, GetLabelColumnIndex()).Name)
                    {
                        tooltipPopupItems.Add(new TooltipPopupItem(ContextId, _categoryLabel, tooltip.valueLabel, tooltip.color, null, null, true));
                    }

                    // X and Y are always formatted with the first group's columns, with grouping
                    // separators turned on.
                    NumberFormattingSpec spec = GetColumnNumberFormattingSpec(_xColumnIndex);

                    spec.ShowGroupingSeparator = true;
                    tooltipPopupItems.Add(new TooltipPopupItem(ContextId, this._xColumnLabel, BaseVisualization.GetFormattedNumberValueWithPrecision(tooltip.x, spec, true), null, null));

                    spec = GetColumnNumberFormattingSpec(_yColumnIndex);
                    spec.ShowGroupingSeparator = true;
                    tooltipPopupItems.Add(new TooltipPopupItem(ContextId, this._yColumnLabel, BaseVisualization.GetFormattedNumberValueWithPrecision(tooltip.y, spec, true), null, null));

                    // Bubble charts add a third line for the radius, formatted with the first
                    // group's radius column.
                    if (_vizType == VisualizationType.BubbleChart)
                    {
                        spec = GetColumnNumberFormattingSpec(_radiusColumnIndex);
                        spec.ShowGroupingSeparator = true;
                        tooltipPopupItems.Add(new TooltipPopupItem(ContextId, this._radiusColumnLabel, BaseVisualization.GetFormattedNumberValueWithPrecision(tooltip.radius, spec, true), null, null));
                    }

                    return tooltipPopupItems;
                }
            }

            return null;
        }

        /// <summary>
        /// Uses the column's own formatting if it has one, otherwise the default spec for the
        /// column's data type.
        /// </summary>
        private NumberFormattingSpec GetColumnNumberFormattingSpec(int columnIndex)
        {
            TableColumn column = this.WidgetWrapper.Data.Table.GetColumn(columnIndex);
            DashboardDataType type = this.WidgetWrapper.Data.Table.GetDataColumn(columnIndex).type;

            if (column.Formatting != null)
            {
                return ((NumberFormattingSpec)column.Formatting);
            }
            else
            {
                return ((NumberFormattingSpec)DashboardModelUtils.GetDefaultFormattingSpec(type));
            }
        }

        private double GetDistance(double itemX, double itemY, double x, double y)
        {
            // Straight-line distance, e.g. (0, 0) to (3, 4) gives 5.
            return Math.Sqrt(Math.Pow(itemX - x, 2) + Math.Pow(itemY - y, 2));
        }

        protected override NumberFormattingSpec GetScatterXAxisSpec()
        {
            return _xFormattingSpec;

        }

        protected override NumberFormattingSpec GetScatterYAxisSpec()
        {
            return _yFormattingSpec;
        }

        protected override String GetXAxisTitle()
        {
            return _xColumnLabel;
        }

        protected override String GetYAxisTitle()
        {
            return _yColumnLabel;
        }

        protected override void ProcessData(IDataTableResult data, int labelColumnIndex, bool animate, IDataTableResult highlightedData)
        {
            _xColumnIndexList.Clear();
            _yColumnIndexList.Clear();
            _radiusColumnIndexList.Clear();
            _categoryLabelList.Clear();


            ScatterVisualizationDataSpec visDataSpec = (ScatterVisualizationDataSpec)this.WidgetWrapper.Widget.VisualizationDataSpec; ;

            Object[] labels = DataTableResultHelper.ResolveLabels(data, LabelColIndex);

            // Column indices from columnCount upward are not used for series, which keeps the
            // grand-total columns out.
            int columnCount = data.Table.ColumnCount - DataTableResultHelper.GetGrandTotalsColumnCount(data);

            Int32 c = 0;

            _displayedSeries = 0;

            // The first numeric column is skipped when it is the label column.
            Int32 i = DataTableResultHelper.ResolveFirstNumericColumn(data);

            if (i == LabelColIndex)
            {
                i = DataTableResultHelper.ResolveNextNumericColumn(data, i + 1);
            }

            // Each pass consumes one column group. The loop stops when no numeric column is left,
            // the count is exceeded or MaxNumberOfSeries is reached.
            while (i >= 0 && i < columnCount && c < MaxNumberOfSeries)
            {
                int xColIndex = i;
                Int32 nextIndex = i + 1;

                int yColIndex = DataTableResultHelper.ResolveNextNumericColumn(data, nextIndex);

                // there should always be a second numeric column - if not, there is an error with the data
                if (yColIndex < 0)
                {
                    // An x column with no y column after it ends the walk, and no series is made
                    // for it.
                    break;
                }

                nextIndex = yColIndex + 1;

                int radiusColIndex = -1;

                if (_vizType == VisualizationType.BubbleChart)
                {
                    radiusColIndex = DataTableResultHelper.ResolveNextNumericColumn(data, nextIndex, true);

                    // there should always be a third numeric column for bubble charts - if not, there is an error with the data
                    if (radiusColIndex < 0)
                    {
                        // In a bubble chart, a group without a radius column also ends the walk.
                        break;
                    }

                    nextIndex = radiusColIndex + 1;
                }

                // retrieve data and x and y column labels
                double[] xArray = DataTableResultHelper.ResolveValues(data, xColIndex);

                // The axis minimums are only lowered here, never reset, and NaN values are
                // ignored.
                for (int j = 0; j < xArray.Length; j++)
                {
                    if (!Double.IsNaN(xArray[j]))
                    {
                        this.MinValueOfXAxis = Math.Min(this.MinValueOfXAxis, xArray[j]);
                    }
                }

                double[] yArray = DataTableResultHelper.ResolveValues(data, yColIndex);

                for (int j = 0; j < yArray.Length; j++)
                {
                    if (!Double.IsNaN(yArray[j]))
                    {
                        this.MinValueOfYAxis = Math.Min(this.MinValueOfYAxis, yArray[j]);
                    }
                }

                // Scatter charts keep this empty array, because CreateScatterDataItems reads
                // radius values only for bubble charts.
                double[] rArray = new double[0];

                if (radiusColIndex != -1)
                {
                    rArray = DataTableResultHelper.ResolveValues(data, radiusColIndex);
                }

                String xColumnLabel = DataTableResultHelper.GetLabelForColumnAtIndex(data, xColIndex);
                String yColumnLabel = DataTableResultHelper.GetLabelForColumnAtIndex(data, yColIndex);
                String radiusColumnLabel = (radiusColIndex != -1) ? DataTableResultHelper.GetLabelForColumnAtIndex(data, radiusColIndex) : "";

                // Axis titles and the tooltip column indices come from the first group only. The
                // radius label needs the spec to be a BubbleVisualizationDataSpec.
                if (c == 0)
                {
                    _xColumnLabel = visDataSpec.XAxis[0].Label;
                    _yColumnLabel = visDataSpec.YAxis[0].Label;

                    _xColumnIndex = xColIndex;
                    _yColumnIndex = yColIndex;
                    _radiusColumnIndex = radiusColIndex;

                    if (radiusColIndex != -1)
                    {
                        _radiusColumnLabel = ((BubbleVisualizationDataSpec)visDataSpec).Radius[0].Label;
                    }
                }

                // The series key is the name of the column at the series counter c.
                String columnName = DataTableResultHelper.GetNameForColumnAtIndex(data, c);
                String yValueLabel = "";

                // Without a category, the series title is the label column's caption, with
                // newlines swapped for the grouping separator.
                if (visDataSpec.Category == null)
                {
                    yValueLabel = DataTableResultHelper.GetLabelForColumnAtIndex(data, LabelColIndex).Replace("\n", this.WidgetWrapper.WidgetDelegate.CategoryGroupingSeparator);
                    _categoryLabel = "";
                }
                else
                {
                    // With a category, a column label such as "East\nSales" gives the series title
                    // "East", and "Sales" as the measure label.
                    string[] columnLabels = NativeStringUtility.Split(xColumnLabel, "\n");
                    yValueLabel = columnLabels[0];
                    xColumnLabel = columnLabels[columnLabels.Length - 1];

                    columnLabels = NativeStringUtility.Split(yColumnLabel, "\n");
                    yColumnLabel = columnLabels[columnLabels.Length - 1];

                    columnLabels = NativeStringUtility.Split(radiusColumnLabel, "\n");
                    radiusColumnLabel = columnLabels[columnLabels.Length - 1];
                    _categoryLabel = ((BaseColumnSpec)visDataSpec.Category).Label;

                    _categoryLabelList.Add(yValueLabel);
                }

                Infragistics.ReportPlus.DashboardModel.Widget _widget = this.WidgetWrapper.Widget;

                // determine brush for this column and update legend with series name
                int colorIndex = ResolveBrushForSeriesIndex(c);
                NativeColor color = NativeColorUtility.ConvertIntToNativeColor(colorIndex);

                // The lookup name is the latest category value when categories exist; otherwise it
                // is the radius label, which stays null for scatter charts. The category label
                // replaces it when non-empty. The override name is null when both match, and
                // yValueLabel is used when the name is null.
                String refColumnName = ( _categoryLabelList.Count == 0 ) ? _radiusColumnLabel : (String) _categoryLabelList[_categoryLabelList.Count - 1];
                String colorModeColumnName = ( _categoryLabel.Equals("") ) ? refColumnName : _categoryLabel;                
                String overwriteColumnName = CPStringUtility.AreStringsEqual(refColumnName, colorModeColumnName) ? null : refColumnName;
                colorIndex = NativeColorUtility.ConvertNativeColorToInt(this.WidgetWrapper.WidgetDelegate.GetColorForSeries(_widget, color, (refColumnName == null) ? yValueLabel : colorModeColumnName, overwriteColumnName));

                // create scatter / bubble items
                CPList _items = CreateScatterDataItems(xArray, yArray, rArray, labels, columnName, yValueLabel, colorIndex);

                // The item list is copied into a plain array for AddSeries.
                object[] items = new object[_items.Count];

                for (int j = 0; j < _items.Count; j++)
                {
                    items[j] = _items[j];
                }

                _xFormattingSpec = GetColumnNumberFormattingSpec(xColIndex);
                _yFormattingSpec = GetColumnNumberFormattingSpec(yColIndex);

                // Every series goes on the left numeric axis and uses the same colour for both
                // colour arguments.
                AddSeries(data.Table, null, items, labels, null, RVDataChartNumericAxisLocation.Left, columnName,
                    refColumnName, colorIndex, colorIndex, 1, animate);

                _xColumnIndexList.Add(xColIndex);
                _yColumnIndexList.Add(yColIndex);
                _radiusColumnIndexList.Add(radiusColIndex);

                c++;
                // The next group starts at the numeric column after the last column used.
                i = DataTableResultHelper.ResolveNextNumericColumn(data, nextIndex, true);
            }

            _hasValidColumns = (c > 0);
            _displayedSeries = c;
        }

        /// <summary>
        /// Searches every series except annotation layers, range areas and point series for the
        /// single item nearest the pointer. Returns null if any series cannot be resolved or no
        /// item is found.
        /// </summary>
        protected override CPList ResolveSeriesIndex(NativePoint point)
        {
            // override parent class because bubble chart does not intercept point event, so clicking on segment selects the entire series
            CPList idx = new CPList();

            CombinedDataItemType type = this.WidgetWrapper.WidgetType;

            Object nearestObj = null;
            DataVisualizationItemData nearestItem = null;
            double nearestDistance = double.MaxValue;

            int _count = DataChart.SeriesCount;
            for (int _i = 0; _i < _count; _i++)
            {

                Object obj = (Object)DataChart.GetSeries(_i);

                if (!DataChart.IsSeriesAnnotationLayer(obj) && !DataChart.IsRangeAreaSeries(obj) && !DataChart.IsPointSeries(obj))
                {

                    RVDataChartSeries series = GetSeriesFromNativeObject(obj);

                    if (series == null)
                    {
                        return null;
                    }

                    // The pointer is converted to data coordinates, so distances are measured in
                    // data units rather than pixels.
                    NativePoint dataPoint = DataChart.GetScatterLocation(point);

                    CPList itemsFromSeries = series.GetItemsFromSeries();

                    for (int j = 0; j < itemsFromSeries.Count; j++)
                    {
                        DataVisualizationItemData item = (DataVisualizationItemData)itemsFromSeries[j];

                        if (!ReportPlus.DataLayer.NativeDataLayerUtility.IsNull(item))
                        {
                            // Each checked item is stamped with its series type, tooltip type and
                            // position in the series before it is measured.
                            item.SeriesVisualizationType = DataChart.GetSeriesVisualizationType(obj);
                            item.DataItemType = this.GetTooltipSeriesType(item.SeriesVisualizationType);
                            item.ChartIndex = j;
                        }

                        double itemX = item.XValue;
                        double itemY = item.YValue;

                        double distance = GetDistance(itemX, itemY, dataPoint.X, dataPoint.Y);

                        // A strict comparison keeps the first item found when two items are
                        // equally close.
                        if (distance < nearestDistance)
                        {
                            nearestDistance = distance;
                            nearestItem = item;
                            nearestObj = obj;
                        }
                    }
                }
            }

            if (nearestItem == null)
            {
                return null;
            }

            // add nearest item to index list and make sure all other series logic is applied so that only that segment is selected
            idx.Add(nearestItem);

            // An item was found here, since an empty search has already returned null above.
            ShowScatterCrosshairLayer(new RVDataChartBubbleSeries(this.ContextId, nearestObj), nearestItem.Color);

            return idx;
        }

        protected override void ShowLegend()
        {
            // Scatter charts with zero or one series skip the legend; bubble charts always show
            // it.
            if (_displayedSeries <= 1 && _vizType == VisualizationType.ScatterChart)
            {
                return;
            }

            base.ShowLegend();
        }
    }
}
