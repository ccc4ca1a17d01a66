/*
 * Turns a data table into scatter or bubble series by scanning its numeric columns in groups: x
 * then y, plus a radius column when the type is Bubble. ProcessData fills per-series lists of the
 * x, y and radius column indexes and the category values, in series order. Tooltip extraction
 * later indexes those lists by series index to format cells from the widget's data, so they must
 * stay aligned with the series added to the chart. The first series also sets the axis titles,
 * number formatting and legend titles. Chart settings then apply axis limits and logarithmic
 * flags.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System;

namespace Infragistics
{
    public class ScatterChartVisualization : ChartBaseVisualization
    {

        #region Members

        private ScatterChart _scatterChart;
        /// <summary>
        /// Axis and legend captions captured from the spec while the first series is processed;
        /// tooltips reuse them as row titles.
        /// </summary>
        private string _xColumnLabel;
        private string _yColumnLabel;
        private string _radiusColumnLabel;
        /// <summary>
        /// Caption of the spec's category field, or empty when there is no category; also used as
        /// the legend items title.
        /// </summary>
        private string _categoryLabel;
		/// <summary>
		/// One category value per series, added only when the spec has a category; tooltips read it
		/// by series index.
		/// </summary>
		private CPList _categoryLabelList;
		/// <summary>
		/// Table column indexes per series, in series order; the radius list holds -1 for series
		/// without a radius column.
		/// </summary>
		private CPList _xColumnIndexList;
        private CPList _yColumnIndexList;
        private CPList _radiusColumnIndexList;
        /// <summary>
        /// True when at least one series was built; SetAxisLabels updates titles only then.
        /// </summary>
        private bool _hasValidColumns;
        private ScatterDataItemType _scatterType;

        #endregion // Members

        #region Constructor

        /// <summary>
        /// The scatter type is fixed here and decides whether each series consumes a third numeric
        /// column for its radius.
        /// </summary>
        public ScatterChartVisualization(string contextId, ScatterDataItemType scatterType)
            : base(contextId)
        {
            _scatterType = scatterType;
            _xColumnIndexList = new CPList();
            _yColumnIndexList = new CPList();
            _radiusColumnIndexList = new CPList();
            _categoryLabelList = new CPList();
        }

        #endregion // Constructor

        #region Overrides

        protected override ChartBase CreateChart()
        {
            _scatterChart = new ScatterChart(ContextId);
            // With the radius scale on, bubble sizes are mapped between radii 5 and 50.
            _scatterChart.MinBubbleRadius = 5f;
            _scatterChart.MaxBubbleRadius = 50f;
            _scatterChart.UseRadiusScale = true;
            HookupAdornerEvents(_scatterChart);
            return _scatterChart;
        }

        protected override bool HasData()
        {
			// Data counts only when the spec is a scatter spec, since ProcessData and the tooltip
			// methods cast it to one.
			return (WidgetWrapper.Widget.VisualizationDataSpec is ScatterVisualizationDataSpec) && base.HasData ();
		}

        protected override void ProcessData(Infragistics.ReportPlus.DataLayer.IDataTableResult data, int labelColumnIndex)
        {
			// Clearing first keeps the per-series lists matched to the series built in this pass.
			_xColumnIndexList.Clear ();
			_yColumnIndexList.Clear ();
			_radiusColumnIndexList.Clear ();
			_categoryLabelList.Clear ();

			var settings = Settings;
			var spec = (ScatterVisualizationDataSpec)WidgetWrapper.Widget.VisualizationDataSpec;

			object[] labels = DataTableResultHelper.ResolveLabels(data, labelColumnIndex);

			// Columns at or beyond this index, as many as there are grand-total columns, are never
			// used as series.
			int maxColumnCount = data.Table.ColumnCount - DataTableResultHelper.GetGrandTotalsColumnCount(data);

			int seriesIndex = 0;
			int firstNumericPositionIndex = DataTableResultHelper.ResolveFirstNumericColumn(data);

			// The label column cannot serve as x, so the scan moves to the next numeric column.
			if (firstNumericPositionIndex == labelColumnIndex)
			{
				firstNumericPositionIndex = DataTableResultHelper.ResolveNextNumericColumn(data, firstNumericPositionIndex + 1);
			}

			// Each pass consumes one column group; the loop ends at the column limit, at
			// MaxNumberOfSeries, or when a group is incomplete.
			for (; firstNumericPositionIndex >= 0 && firstNumericPositionIndex < maxColumnCount && seriesIndex < MaxNumberOfSeries; )
			{
				int radiusNumericPositionIndex = -1;
				int xNumericPositionIndex = firstNumericPositionIndex;

				//look for the second numeric position after finding the first one
				int secondNumericPositionIndex = DataTableResultHelper.ResolveNextNumericColumn(data, xNumericPositionIndex + 1);
				// With no y column the scan stops, so a lone numeric column left at the end yields
				// no series.
				if (secondNumericPositionIndex < 0)
				{
					break;
				}
				else
				{
					// Moving past y first makes the radius search begin after the y column.
					firstNumericPositionIndex = secondNumericPositionIndex + 1;

					if (_scatterType == ScatterDataItemType.Bubble)
					{
						radiusNumericPositionIndex = DataTableResultHelper.ResolveNextNumericColumn(data, firstNumericPositionIndex, true);
						// A bubble group with no radius column ends processing instead of building
						// a series without sizes.
						if (radiusNumericPositionIndex < 0)
						{
							break;
						}
						else
						{
							firstNumericPositionIndex = radiusNumericPositionIndex + 1;
						}
					}

					double[] xPositions = DataTableResultHelper.ResolveValues(data, xNumericPositionIndex);
					double[] yPositions = DataTableResultHelper.ResolveValues(data, secondNumericPositionIndex);

					// Non-bubble series pass an empty radius array rather than null.
					double[] radiusPositions = new double[0];
					if (radiusNumericPositionIndex != -1)
					{
						radiusPositions = DataTableResultHelper.ResolveValues(data, radiusNumericPositionIndex);
					}

					string xLabel = DataTableResultHelper.GetLabelForColumnAtIndex(data, xNumericPositionIndex);
					string yLabel = DataTableResultHelper.GetLabelForColumnAtIndex(data, secondNumericPositionIndex);
					string radiusLabel = radiusNumericPositionIndex != -1 ? DataTableResultHelper.GetLabelForColumnAtIndex(data, radiusNumericPositionIndex) : "";

					if (seriesIndex == 0) //bubble/scatter series can be multi-colored, so we only need one column formatting call here for the xcolumn
					{
						// The y column formats the primary axis and the x column the secondary
						// axis. The captions come from the spec's first X and Y fields, not from
						// the column labels.
						ApplyFormattingForColumn(DataTableResultHelper.GetColumnAtIndex(data, secondNumericPositionIndex));
						ApplyFormattingSecondaryAxisForColumn(DataTableResultHelper.GetColumnAtIndex(data, xNumericPositionIndex));
						_xColumnLabel = spec.XAxis[0].DisplayCaption;
						_yColumnLabel = spec.YAxis[0].DisplayCaption;

						if (radiusNumericPositionIndex != -1)
						{
							// Finding a radius column implies a bubble spec here, so the cast
							// relies on the type matching the spec.
							_radiusColumnLabel = ((BubbleVisualizationDataSpec)spec).Radius[0].DisplayCaption;
							ApplyFormattingForRadiusColumn(DataTableResultHelper.GetColumnAtIndex(data, radiusNumericPositionIndex));
						}
					}

					string thisLabelToUse = "";

					// Without a category, the series is named after the label column's header,
					// with line breaks replaced by the grouping separator, and no category value
					// is recorded.
					if (spec.Category == null)
					{
						thisLabelToUse = NativeStringUtility.Replace(DataTableResultHelper.GetLabelForColumnAtIndex(data, labelColumnIndex), "\n", WidgetWrapper.WidgetDelegate.CategoryGroupingSeparator);

						//we have no categorical legend in this case, so unset these labels
						_categoryLabel = "";
					}
					else
					{
						// With a category, labels are split on line breaks: the first line of the
						// x label is the category value and the last line of each label is the
						// measure name. For example, "East\nSales" gives the category "East" and
						// the label "Sales".
						string[] xLabels = NativeStringUtility.Split(xLabel, "\n");
						thisLabelToUse = xLabels[0];
						xLabel = xLabels[xLabels.Length - 1];

						string[] yLabels = NativeStringUtility.Split(yLabel, "\n");
						yLabel = yLabels[yLabels.Length - 1];

						string[] radiusLabels = NativeStringUtility.Split(radiusLabel, "\n");
						radiusLabel = radiusLabels[radiusLabels.Length - 1];
						_categoryLabel = spec.Category.DisplayCaption;
						_categoryLabelList.Add(thisLabelToUse);
					}

					Widget widget = WidgetWrapper.Widget;

					int brushColor = ResolveBrushForSeriesIndex(seriesIndex);
					System.Windows.Media.Color brushColorNative = NativeColorUtility.ConvertIntToNativeColor(brushColor);

					// The color key is the latest category value, or the radius caption when none
					// was recorded. A title is passed only when it differs from the axis label.
					// With caption "Region" and value "East", "Region" is the label and "East" the
					// title. With no category and no radius caption, the series name is used
					// instead.
					string colorRuleLabel = _categoryLabelList.Count == 0 ? _radiusColumnLabel : (string)_categoryLabelList[_categoryLabelList.Count - 1];
					string colorAxisLabel = _categoryLabel == null || _categoryLabel.Equals("") ? colorRuleLabel : _categoryLabel;
					string optionalSeriesTitle = CPStringUtility.AreStringsEqual(colorRuleLabel, colorAxisLabel) ? null : colorRuleLabel;
					brushColor = NativeColorUtility.ConvertNativeColorToInt(WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, brushColorNative, colorRuleLabel == null ? thisLabelToUse : colorAxisLabel, optionalSeriesTitle));

					// Legend titles are reassigned on every pass with the same values, since both
					// captions are set before or during the first series.
					_scatterChart.LegendItemsTitle = _categoryLabel;
					_scatterChart.LegendSizeScaleTitle = _radiusColumnLabel;

					// A forecast column adds a line series drawn from the forecast values, placed
					// before the main series.
					double[] forecastedValues = DataTableResultHelper.GetForecastValues(data, secondNumericPositionIndex);

					if (forecastedValues != null)
					{
						_scatterChart.AddSeries(xPositions, forecastedValues, radiusPositions, labels, ScatterDataItemType.Line, ColorUtility.ConvertToNative(brushColor), XAxisLocation.Bottom, YAxisLocation.Left, true, thisLabelToUse, "scatterline" + seriesIndex.ToString());
					}
					else  if (_scatterType != ScatterDataItemType.Bubble)
					{
						// Outliers are looked up only for non-bubble charts without a forecast,
						// and drawn in the theme's highlight color.
						double[] outlierPositions = DataTableResultHelper.GetOutliersValues(data, secondNumericPositionIndex);
						if (outlierPositions != null)
						{
							_scatterChart.AddSeries(xPositions, outlierPositions, radiusPositions, labels, ScatterDataItemType.Outlier, ColorUtility.ConvertToNative(Theme.HighlightColor), XAxisLocation.Bottom, YAxisLocation.Left, thisLabelToUse, "scatteroutliers" + seriesIndex.ToString());
						}
					}
					
					// The main series is added on every pass, after any forecast or outlier
					// series, and named with the series index.
					_scatterChart.AddSeries(xPositions, yPositions, radiusPositions, labels, _scatterType, ColorUtility.ConvertToNative(brushColor), XAxisLocation.Bottom, YAxisLocation.Left, thisLabelToUse, "scatter" + seriesIndex.ToString());

					// These adds happen once per built series, so tooltip lookups by series index
					// reach the right columns.
					_xColumnIndexList.Add(xNumericPositionIndex);
					_yColumnIndexList.Add(secondNumericPositionIndex);
					_radiusColumnIndexList.Add(radiusNumericPositionIndex);
					++seriesIndex;
					firstNumericPositionIndex = DataTableResultHelper.ResolveNextNumericColumn(data, firstNumericPositionIndex, true);
				}
			}
			_hasValidColumns = seriesIndex > 0;

		}

        /// <summary>
        /// When no series was built, the titles keep whatever values they had before.
        /// </summary>
        protected override void SetAxisLabels()
        {
            if (_hasValidColumns)
            {
                _scatterChart.XAxisBottomTitle = _xColumnLabel;
                _scatterChart.YAxisLeftTitle = _yColumnLabel;
            }
        }
        
        /// <summary>
        /// Overrides the base with no action, so tooltip lists reach display with their entries
        /// unchanged.
        /// </summary>
        protected override void RemoveNullTooltipObjects(object tooltipsObject)
        {
        }
        /// <summary>
        /// Builds popup rows from the first hit item only: a category row, then the formatted x and
        /// y cells, then the radius cell for bubbles. The row comes from the item's index and each
        /// column from the per-series lists. Returns null for a non-list or empty input.
        /// </summary>
        protected override CPList ExtractToolTipInfo(object tooltipsObject)
        {
            if (tooltipsObject is CPList)
            {
                var scatterTooltipInfo = (CPList)tooltipsObject;
                CPList newTooltipInfo = new CPList();

                if (scatterTooltipInfo.Count > 0)
                {
                    TooltipItem tooltipInfo = (TooltipItem)scatterTooltipInfo[0];
                    var spec = (ScatterVisualizationDataSpec)WidgetWrapper.Widget.VisualizationDataSpec;

                    // The category row is skipped when the category column is also the label
                    // column, and when the series index has no recorded category value.
                    if (spec.Category != null && tooltipInfo.seriesIndex < _categoryLabelList.Count && spec.Category.Identifier != DataTableResultHelper.GetColumnAtIndex(WidgetWrapper.Data, GetLabelColumnIndex()).Name) //skip this if the category is also the label column
                        newTooltipInfo.Add(new TooltipPopupItem(base.ContextId, _categoryLabel, (string)_categoryLabelList[tooltipInfo.seriesIndex],
                            ResolveBrushForSeriesIndex(tooltipInfo.seriesIndex), null, null, true));

                    if (tooltipInfo.seriesIndex < _xColumnIndexList.Count && tooltipInfo.seriesIndex < _yColumnIndexList.Count)
                    {
                        newTooltipInfo.Add(new TooltipPopupItem(base.ContextId, _xColumnLabel,
                                                          DataTableResultHelper.GetCellFormattedValue(WidgetWrapper.Data, tooltipInfo.index, (int)_xColumnIndexList[tooltipInfo.seriesIndex]), null, null));
                        newTooltipInfo.Add(new TooltipPopupItem(base.ContextId, _yColumnLabel,
                                                          DataTableResultHelper.GetCellFormattedValue(WidgetWrapper.Data, tooltipInfo.index, (int)_yColumnIndexList[tooltipInfo.seriesIndex]), null, null));
                    }
                    // Series without a radius column hold -1 and get no radius row.
                    if (_scatterType == ScatterDataItemType.Bubble && tooltipInfo.seriesIndex < _radiusColumnIndexList.Count && (int)_radiusColumnIndexList[tooltipInfo.seriesIndex] != -1)
                    {
                        newTooltipInfo.Add(new TooltipPopupItem(base.ContextId, _radiusColumnLabel,
                                                          DataTableResultHelper.GetCellFormattedValue(WidgetWrapper.Data, tooltipInfo.index, (int)_radiusColumnIndexList[tooltipInfo.seriesIndex]), null, null));
                    }

                    return newTooltipInfo;
                }
            }

            return null; 
        }
        /// <summary>
        /// Primary and secondary origins differ only in the last flag passed to the vertical
        /// pinning helper; non-list input keeps the raw point.
        /// </summary>
        protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y)
        {
            if (tooltipsObject is CPList && true)
            {
                var scatterTooltipInfo = (CPList)tooltipsObject;
                return GetVerticallyPinnedTooltipPoint(scatterTooltipInfo, true, true);
            }
            return new NativePoint((float)x, (float)y);
        }
        protected override NativePoint GetSecondaryTooltipOriginPoint(object tooltipsObject, double x, double y)
        {
            if (tooltipsObject is CPList && true)
            {
                var scatterTooltipInfo = (CPList)tooltipsObject;
                return GetVerticallyPinnedTooltipPoint(scatterTooltipInfo, true /*those series are above the line*/, false /* put this on top */);
            }
            return new NativePoint((float)x, (float)y);
        }

		/// <summary>
		/// Base chart settings apply first, then the scatter axis limits and scales.
		/// </summary>
		public override void ApplyChartSettings(ChartVisualizationSettings settings)
		{
			base.ApplyChartSettings(settings);
			ApplyScatterChartSettings(settings);
		}

		protected void ApplyScatterChartSettings(ChartVisualizationSettings settings)
        {
            // The generic chart is cast to ScatterChart, which CreateChart returns.
            ScatterChart sc = (ScatterChart)Chart;

			// Right-axis settings drive the X axis and left-axis settings drive the Y axis; an
			// unset bound becomes NaN.
			sc.XAxisMax = !NativeDataLayerUtility.IsNullDouble(settings.RightAxisMaxValue) ? NativeDataLayerUtility.UnwrapDouble(settings.RightAxisMaxValue) : double.NaN;
            sc.XAxisMin = !NativeDataLayerUtility.IsNullDouble(settings.RightAxisMinValue) ? NativeDataLayerUtility.UnwrapDouble(settings.RightAxisMinValue) : double.NaN;
            sc.XAxisIsLogarithmic = settings.RightAxisLogarithmic;

			sc.YAxisMax = !NativeDataLayerUtility.IsNullDouble(settings.LeftAxisMaxValue) ? NativeDataLayerUtility.UnwrapDouble(settings.LeftAxisMaxValue) : Double.NaN;
            sc.YAxisMin = !NativeDataLayerUtility.IsNullDouble(settings.LeftAxisMinValue) ? NativeDataLayerUtility.UnwrapDouble(settings.LeftAxisMinValue) : Double.NaN;
            sc.YAxisIsLogarithmic = settings.LeftAxisLogarithmic;
        }

		/// <summary>
		/// The header icon takes the first item's series color only when the category column is
		/// also the label column, the case where ExtractToolTipInfo leaves out the category row.
		/// Otherwise it returns -1.
		/// </summary>
		protected override int GetTooltipHeaderIconColor(object tooltipsObject)
		{
			var spec = (ScatterVisualizationDataSpec)WidgetWrapper.Widget.VisualizationDataSpec;
			if (spec.Category != null && spec.Category.Identifier == DataTableResultHelper.GetColumnAtIndex(WidgetWrapper.Data, GetLabelColumnIndex()).Name
				&& tooltipsObject is CPList) 
			{
				var scatterTooltipInfo = (CPList)tooltipsObject;
				CPList newTooltipInfo = new CPList();

				if (scatterTooltipInfo.Count > 0)
				{
					TooltipItem tooltipInfo = (TooltipItem)scatterTooltipInfo[0];
					return ResolveBrushForSeriesIndex(tooltipInfo.seriesIndex);
				}
			}

			return -1;
		}

		/// <summary>
		/// A missing currency symbol falls back to "$", and any negative format other than
		/// Parenthesis uses a leading hyphen.
		/// </summary>
		protected virtual void ApplyFormattingForRadiusColumn(TableColumn col)
		{
			//reset properties
			NumberFormattingSpec spec = DataTableResultHelper.ResolveNumberSpec(col);
			_scatterChart.RadiusValueFormatType = VisualizationHelper.ResolveFormattingType(spec.FormatType);
			_scatterChart.RadiusValueCurrencySymbol = spec.CurrencySymbol == null ? "$" : spec.CurrencySymbol;
			_scatterChart.RadiusValueNegativeNumberMode = spec.NegativeFormat == DashboardNegativeFormatType.Parenthesis ? FormatSettingsNegativeNumberMode.Parenthesis : FormatSettingsNegativeNumberMode.PreceedingHyphen;
			_scatterChart.RadiusValueFormatLocale = spec.Locale;
		}

		public override void ApplyTheme()
		{
			base.ApplyTheme();

			// Crosshairs show only when a widget delegate exists and enables them; without a
			// wrapper they are collapsed.
			var wd = WidgetWrapper == null ? null : WidgetWrapper.WidgetDelegate;
			_scatterChart.CrosshairsVisibility = (wd != null && wd.CrosshairsEnabled()) ? CrosshairsVisibility.Visible : CrosshairsVisibility.Collapsed;
		}

		#endregion // Overrides
	}

}
