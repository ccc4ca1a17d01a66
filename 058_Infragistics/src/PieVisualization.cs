/*
 * Shows a single value column as a pie chart with optional "others" grouping, a configurable start
 * angle and an item legend. ProcessData reads the column formatting and field name and drops
 * negative values. It builds labeled items whose share labels are taken against the remaining
 * total and binds them to the native pie. Each slice gets a brush from the theme or the widget
 * delegate. PieTotal is stored before ProcessDataForAdditionalUIElements, the hook subclasses use
 * to show derived values. Tooltips are read from the pie's active slice and formatted as a value
 * plus a share of PieTotal.
 */
using System;
using System.Windows.Media;

namespace Infragistics
{
	public class PieVisualization : SliceVisualizationBase
    {
        // Storing
        protected RVPieChartNative _pieChart;
        /// <summary>
        /// This is the sum of the non-negative values in the last ProcessData. The tooltip shares
        /// and subclass hooks read it.
        /// </summary>
        protected double PieTotal;


        // Instantiation
        public PieVisualization(string contextId) : base(contextId)
        {
        }

        protected override CPViewBase CreateChart()
        {
            _pieChart = new RVPieChartNative(this.ContextId);
            // RadiusFactor and the other chart settings are applied here, during the base
            // constructor, before a subclass's CreateChart can adjust them further.
            _pieChart.RadiusFactor = 0.8;

            CPTheme theme = CurrentTheme;
            _pieChart.FontFamily = theme.RegularFont;
            _pieChart.FontSize = theme.FontSizeSecondary;

            // This localized text is the caption for the slice that groups the small values under
            // OthersSliceThreshold.
            _pieChart.OthersSliceText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Others);

            // A click clears the adorners and shows pinned tooltips for the active slice. Hover
            // shows transient ones.
            _pieChart.ClickHandler = (x, y) => 
            {
                ClearAdornments(false);
                CPList tooltipItems = GetTooltipItemsAtPoint(x, y);
                RemoveNullTooltipObjects(tooltipItems);
                CreateAndDisplayAdorners(tooltipItems, x, y, true, true);
            };
            _pieChart.HoverHandler = (x, y) =>
            {
                ShowHoverAdorners(x, y, false);
            };
            _pieChart.LeaveHandler = () =>
            {
                // Pinned click tooltips survive the pointer leaving the chart. Only hover tooltips
                // start the clearing timer.
                if (_isClickTooltip == false)
                {
                    StartClearInstantInteractionsTimer();
                }
            };

            return _pieChart;
        }
        public override void StateChanged() 
        {
            base.StateChanged();
            if (IsMaximized)
            {
                // Nasty workaround I've had to do since the dark blur white outline box doesn't clear up when maximizing. I know it's ugly.
                Flush();
            }
        }

        public override void Flush()
        {
            base.Flush();
            // The null check matters because the base Flush may run before CreateChart has
            // assigned _pieChart.
            if (this._pieChart != null)
            {
                this._pieChart.Flush();
            }
        }
        protected override void CreateAdditionalUIElements()
        {
        }


        // Chart Mods 
        public override void ApplySettings()
        {
            base.ApplySettings();
            _pieChart.OthersSliceThreshold = Settings.OthersSliceThreshold;
            _pieChart.LegendShowZeroValues = Settings.ShowZeroValuesInLegend;

            // The start position is an optional wrapped int. It is unwrapped only when it is set.
            if (!Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.IsNullInt(Settings.PieStartPosition))
            {
                _pieChart.StartAngle = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.UnwrapInt(Settings.PieStartPosition);
            }
            else
            {
                // Default to 'top'
                _pieChart.StartAngle = 270.0;
            }
        }
		public override void ApplyTheme()
		{
			base.ApplyTheme();
			_pieChart.BackgroundBrush = Theme.WidgetBackgroundColor;
		}



        #region Tooltip

        protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y)
        {
            return new NativePoint((float)x, (float)y);
        }

        protected override CPPopupPosition GetTooltipPreferredPopupLocation(object tooltipsObject, double x, double y)
        {
            return CPPopupPosition.Top;
        }

        protected override CPList GetTooltipItemsAtPoint(double x, double y)
        {
            CPList items = new CPList();
            // The slice is found from the pie's active item rather than from x and y. With no
            // active slice, an empty list is returned.
            DataVisualizationItemData itemData = _pieChart.GetActiveItemData();
            if (itemData == null)
            {
                return items;
            }

            var tooltip = new TooltipItem();
            tooltip.color = _pieChart.GetSliceColorForIndex(itemData.Index);
            tooltip.index = itemData.Index;
            tooltip.value = itemData.Value;
            tooltip.valueLabel = itemData.Label;
			tooltip.valueFormatted = ChartsUtility.LabelForValue(itemData.Value, ValueFormatMKFormatting, ValueFormatNegativeMode, ValueFormatType, 
                                                                 ValueFormatFractionDigits, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
			// The share is taken against PieTotal, the sum of the non-negative values shown as slices.
			double percentageVal = itemData.Value / PieTotal;
			tooltip.percentage = ChartsUtility.LabelForValue(percentageVal, ValueFormatMKFormatting, ValueFormatNegativeMode, FormatSettingsNumberType.Percentage, 
				1, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
            tooltip.legendText = itemData.Title;
            tooltip.seriesKey = "";
			tooltip.seriesType = CombinedDataItemType.Pie;
			tooltip.point = new NativePoint((float)x, (float)y);
            items.Add(tooltip);

            return items;
        }
        #endregion

        #region Data Processing
        protected override void ProcessData(Infragistics.ReportPlus.DataLayer.IDataTableResult data, int labelColIndex, int valueColIndex, bool animate, Infragistics.ReportPlus.DataLayer.IDataTableResult highlightedData)
		{
			object[] labels = DataTableResultHelper.ResolveLabels(data, labelColIndex);
			double[] values = DataTableResultHelper.ResolveValues(data, valueColIndex);

            var dataInfo = DataInfo.CreateDataInfo(values, labels, false);

			SliceLabelType sliceLabelType = VisualizationHelper.ResolveSliceLabelType(Settings.LabelDisplayMode);

			// The format spec and field name are taken from the value column here, so a subclass
			// such as the donut can format PieTotal the same way.
			ValueFormattingSpec = DataTableResultHelper.ResolveNumberSpec(DataTableResultHelper.GetColumnAtIndex(data, valueColIndex));
			ValueFieldName = DataTableResultHelper.GetLabelForColumnAtIndex(data, valueColIndex);

			double total = 0.0;
			var innerLabels = new CPList();
			var filteredValues = new CPList();
			var outerLabels = new CPList();
			CPList dataItems = new CPList();

			for(int i = 0; i < values.Length; i++)
			{
				double itemValue = values[i];
				// Negative values are dropped before the total is computed. The remaining items
				// are renumbered from 0.
				if (itemValue < 0.0)
				{
					continue;
				}

                // Filtered lists
                outerLabels.Add(labels[i]);
                filteredValues.Add(values[i]);

				total += itemValue;
			}

			// With a zero total, for example all values 0 or negative, no items are built. This
			// also avoids dividing by zero in the share labels.
			if (total > 0.0)
			{
				// Generate inner labels
				for (int i = 0; i < filteredValues.Count; i++)
				{
					double value = (double)filteredValues[i];
					string label = null;
					// For the values 20, 30 and -4, the total is 50. Percentage mode formats 0.4
					// and 0.6, Value mode formats 20 and 30, and any other mode appends the share
					// in parentheses to the formatted value.
					if(sliceLabelType == SliceLabelType.Percentage)
					{
						label = ChartsUtility.LabelForValue(
							value / total, ValueFormatMKFormatting, ValueFormatNegativeMode, FormatSettingsNumberType.Percentage,
							1, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
					}
					else if (sliceLabelType == SliceLabelType.Value)
					{
						label = ChartsUtility.LabelForValue(value, ValueFormatMKFormatting, ValueFormatNegativeMode, ValueFormatType, 
                                                            ValueFormatFractionDigits, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
							
					}
					else
					{
						string percentageLabel = ChartsUtility.LabelForValue(
							value / total, ValueFormatMKFormatting, ValueFormatNegativeMode, FormatSettingsNumberType.Percentage,
							1, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
						label = ChartsUtility.LabelForValue(value, ValueFormatMKFormatting, ValueFormatNegativeMode, ValueFormatType, 
                                                            ValueFormatFractionDigits, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
						label = label + " (" + percentageLabel + ")";
					}
					innerLabels.Add(label);
				}

				for (int i = 0; i < innerLabels.Count; i++) 
				{
					var item = new DataVisualizationItemData();
					item.Index = i;
					item.Label = (string)innerLabels[i];
					item.Title = (string)outerLabels[i];
					item.Value = (double)filteredValues[i];
                    item.ExtraData = dataInfo;
					dataItems.Add( item );
				}
			}

			string innerLabelPath = "Label";
			string outerLabelPath = "Title";
			string valuePath = "Value";
			// These strings must match the DataVisualizationItemData properties the pie reads
			// through reflection. "Label" is drawn on the slice, and "Title" is shown in the
			// legend.
			_pieChart.LabelMemberPath = Infragistics.NativeReflectorUtility.FixPropertyName(innerLabelPath);
            _pieChart.LegendLabelMemberPath = Infragistics.NativeReflectorUtility.FixPropertyName(outerLabelPath);
            _pieChart.ValueMemberPath = Infragistics.NativeReflectorUtility.FixPropertyName(valuePath);
			_pieChart.ItemsSource = dataItems;


			var widget = WidgetWrapper.Widget;
			string fieldName = DataTableResultHelper.GetNameForColumnAtIndex(data, labelColIndex);

			if (dataItems.Count > 0)
			{
				var brushes = new CPList();
				for (int i = 0; i < dataItems.Count; i++)
				{
					string dItemLabel = ((DataVisualizationItemData)dataItems[i]).Title;

					// This is the theme palette color at the slice position, shifted by
					// BrushOffsetIndex. The widget delegate can replace it for this label field
					// and slice title.
					var offset = VisualizationHelper.ResolveBrushForIndex(Theme, BrushOffsetIndex, i);
					var offsetColor = NativeColorUtility.ConvertIntToNativeColor(offset);
					var brushColor = NativeColorUtility.ConvertNativeColorToInt(
						WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, offsetColor, fieldName, dItemLabel));

					brushes.Add(NativeColorUtility.ConvertIntToNativeColor(brushColor));
				}
				_pieChart.SetBrushes(brushes);
				_pieChart.LabelOuterColor = ColorUtility.TransitionAlpha(Theme.ForegroundColor, DashboardTheme.OPACITY_90);
			}

			// PieTotal is assigned before the hook below, so ProcessDataForAdditionalUIElements
			// always sees the total of this pass.
			PieTotal = total;


			ProcessDataForAdditionalUIElements();
		}
		protected override void ProcessDataForAdditionalUIElements()
		{
		}
		#endregion

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			// The pie takes the area under the legend. HeightOffset was just recomputed by
			// base.SizeChanged.
			MeasureView(_pieChart, 0, HeightOffset, w, h - HeightOffset);
		}
		protected override void SetLegend(RVItemLegend legend)
		{
			_pieChart.Legend = legend;
			_pieChart.Flush();

			// The re-measure is scheduled only once the view has a real size. A new timer replaces
			// the stored one on each call.
			if(CurrentWidth > 0.0 && CurrentHeight > 0.0)
			{
				// NOTE: fix for the legend overlapping the chart instead of being next to it:
				// force the legend/chart to re-measure itself after a short delay, when actual legend size and sizes are available.
				_timer = new CPTimer(ContextId);
				_timer.StartAndFireOnce(0, () => { SizeChanged(CurrentWidth, CurrentHeight); });
			}
		}

		protected override NativePoint GetChartRelativePointFromPlotAreaPoint(float x, float y)
		{
			// This converts a plot-area point to chart coordinates by offsetting it with the plot
			// area's origin.
			NativePoint origin = _pieChart.GetPlotAreaOrigin();
			return new NativePoint(origin.X + x, origin.Y + y);
		}
        CPTimer _timer;
	}
}
