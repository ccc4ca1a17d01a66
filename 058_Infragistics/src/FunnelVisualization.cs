/*
 * Shows a single value column as a funnel, with optional highlighted values for each item.
 * ProcessData drops negative values and sums the rest into _total. It builds one
 * DataVisualizationItemData per kept row and binds the list to the native funnel by member-path
 * names. Each item gets a brush, which the widget delegate can override by field and item title.
 * Click and hover on the chart call GetTooltipItemsAtPoint, which reads the funnel's active item
 * and formats its value and its share of _total. The base class turns the result into popup rows.
 */
using System;
using Infragistics;

namespace Infragistics
{
	public class FunnelVisualization : SliceVisualizationBase
	{
		RVFunnelChartNative _funnelChart;
		/// <summary>
		/// This is the sum of the non-negative values from the last ProcessData. The tooltip
		/// percentages divide by it.
		/// </summary>
		double _total;


		// Init
		public FunnelVisualization(string contextId) : base(contextId)
		{
		}

		protected override CPViewBase CreateChart()
		{
			_funnelChart = new RVFunnelChartNative(this.ContextId);
			CPTheme theme = CurrentTheme;
			_funnelChart.FontFamily = theme.RegularFont;
			_funnelChart.FontSize = theme.FontSizeSecondary;

			// A click clears the existing adorners and then shows pinned tooltips for the item
			// under the point. The two true flags differ from the hover path, which passes false.
			_funnelChart.ClickHandler = (x, y) =>
			{
				ClearAdornments(false);
				CPList tooltipItems = GetTooltipItemsAtPoint(x, y);
				RemoveNullTooltipObjects(tooltipItems);
				CreateAndDisplayAdorners(tooltipItems, x, y, true, true);
			};
			_funnelChart.HoverHandler = (x, y) =>
			{
				ShowHoverAdorners(x, y, false);
			};
			_funnelChart.LeaveHandler = () =>
			{
				// When a tooltip is pinned by a click, leaving the chart does not start the timer
				// that clears the hover adorners.
				if (_isClickTooltip == false)
				{
					StartClearInstantInteractionsTimer();
				}
			};
			
			return _funnelChart;
		}
		protected override void CreateAdditionalUIElements()
		{
		}

		// Chart Mods
		public override void ApplyTheme()
		{
			base.ApplyTheme();
			_funnelChart.BackgroundBrush = Theme.WidgetBackgroundColor;
		}


		// Tooltip
		protected override void AfterCloseTooltip(bool isClickTooltip)
		{
			base.AfterCloseTooltip(isClickTooltip);
		}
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
			// The tooltip comes from the item the funnel reports as active, not from a hit test on
			// x and y. With no active item, an empty list is returned and nothing is shown.
			DataVisualizationItemData itemData = _funnelChart.GetActiveItemData();
			if (itemData == null)
			{
				return items;
			}

			var tooltip = new TooltipItem();
			tooltip.color = _funnelChart.GetSliceColorForIndex(itemData.Index);
			tooltip.index = itemData.Index;
			tooltip.value = itemData.Value;
			tooltip.valueLabel = itemData.Label;
			tooltip.valueFormatted = ChartsUtility.LabelForValue(itemData.Value, ValueFormatMKFormatting, ValueFormatNegativeMode, ValueFormatType, 
                                                                 ValueFormatFractionDigits, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
			// The share is taken against the total of the non-negative values, as for the slice
			// labels.
			double percentageVal = itemData.Value / _total;
			tooltip.percentage = ChartsUtility.LabelForValue(percentageVal, ValueFormatMKFormatting, ValueFormatNegativeMode, FormatSettingsNumberType.Percentage, 
				1, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
			tooltip.legendText = itemData.Title;
			tooltip.seriesKey = "";
			tooltip.seriesType = CombinedDataItemType.Pie;
			tooltip.point = new NativePoint((float)x, (float)y);

			// When the item has a highlighted counterpart, the main tooltip takes the highlighted
			// slice color. The highlighted tooltip is formatted against the same _total and added
			// first, so the base class reads its index and title.
			TooltipItem highlightedTooltip = CreateHighlightedTooltip(itemData, tooltip);
			if (highlightedTooltip != null)
			{
				tooltip.color = _funnelChart.GetSliceHighlightedColorForIndex(itemData.Index);
				double highlightedPercentageVal = itemData.HighlightedValue / _total;
				highlightedTooltip.percentage = ChartsUtility.LabelForValue(highlightedPercentageVal, ValueFormatMKFormatting, ValueFormatNegativeMode, FormatSettingsNumberType.Percentage,
	 				1, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
				highlightedTooltip.valueFormatted = ChartsUtility.LabelForValue(itemData.HighlightedValue, ValueFormatMKFormatting, ValueFormatNegativeMode, ValueFormatType, 
					ValueFormatFractionDigits, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
				items.Add(highlightedTooltip);
			}
			items.Add(tooltip);

			return items;
		}


		// Processing Data
		protected override void ProcessData(Infragistics.ReportPlus.DataLayer.IDataTableResult data, int labelColIndex, int valueColIndex, bool animate, Infragistics.ReportPlus.DataLayer.IDataTableResult highlightedData)
		{
			object[] labels = DataTableResultHelper.ResolveLabels(data, labelColIndex);
			double[] values = DataTableResultHelper.ResolveValues(data, valueColIndex);

			// This stays null without highlighted data. The member path set below is then cleared
			// as well.
			double[] highlightedValues = null;
			if (highlightedData != null)
			{
				highlightedValues = DataTableResultHelper.ResolveValues(highlightedData, valueColIndex);
			}
			
			var dataInfo = DataInfo.CreateDataInfo(values, labels, false);

			SliceLabelType sliceLabelType = VisualizationHelper.ResolveSliceLabelType(Settings.LabelDisplayMode);

			double total = 0.0;
			var innerLabels = new CPList();
			var filteredValues = new CPList();
			var outerLabels = new CPList();
			var filteredHighlightedValues = new CPList();
			CPList dataItems = new CPList();

			for (int i = 0; i < values.Length; i++)
			{
				double itemValue = values[i];
				// Negative values are skipped, so they get no funnel item, legend entry or share
				// of the total. Later indices are renumbered over the rows that remain.
				if (itemValue < 0.0)
				{
					continue;
				}

				// Filtered lists
				outerLabels.Add(labels[i]);
				filteredValues.Add(values[i]);
				if (highlightedValues != null)
				{
					// Highlighted values are read at the same row index i as the main values. That
					// way they stay paired with the kept rows after filtering.
					filteredHighlightedValues.Add( highlightedValues[i]);
				}

				total += itemValue;
			}
			// _total is stored even when it is zero. In that case no items are built, and the
			// chart gets an empty ItemsSource.
			_total = total;
			if (total > 0.0)
			{
				// Generate inner labels
				for (int i = 0; i < filteredValues.Count; i++)
				{
					double value = (double)filteredValues[i];
					string label = null;
					// Example for the values 30, -5 and 10: the kept values are 30 and 10, and the
					// total is 40. Percentage mode labels them with the shares 0.75 and 0.25.
					// Value mode shows the formatted values. Any other mode shows the value
					// followed by its share in parentheses.
					if(sliceLabelType == SliceLabelType.Percentage)
					{
						label = ChartsUtility.LabelForValue(value / total, ValueFormatMKFormatting, ValueFormatNegativeMode, FormatSettingsNumberType.Percentage,
							1, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
					}
					else if (sliceLabelType == SliceLabelType.Value)
					{
						label = ChartsUtility.LabelForValue(value, ValueFormatMKFormatting, ValueFormatNegativeMode, ValueFormatType, 
                                                            ValueFormatFractionDigits, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
					}
					else
					{
						string percentageLabel = ChartsUtility.LabelForValue(value / total, ValueFormatMKFormatting, ValueFormatNegativeMode, FormatSettingsNumberType.Percentage,
							1, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
						label = ChartsUtility.LabelForValue(value, ValueFormatMKFormatting, ValueFormatNegativeMode, ValueFormatType, 
                                                            ValueFormatFractionDigits, ValueFormatShowGroupingSeparator, ValueFormatCurrencySymbol, ValueFormatLocale);
						label = label + " (" + percentageLabel + ")";
					}
					innerLabels.Add(label);
				}

				// Index is the position within the filtered list. GetSliceColorForIndex and the
				// brush list use the same position.
				for (int i = 0; i < innerLabels.Count; i++) 
				{
					var item = new DataVisualizationItemData();
					item.Index = i;
					item.Label = (string)innerLabels[i];
					item.Title = (string)outerLabels[i];
					item.Value = (double)filteredValues[i];
					// An item gets a highlighted value only when a value exists at its position.
					// Otherwise HasHighlightedValues stays false.
					if (filteredHighlightedValues.Count > i)
					{
						item.HighlightedValue = (double)filteredHighlightedValues[i];
						item.HasHighlightedValues = true;
					}
					item.ExtraData = dataInfo;
					dataItems.Add(item);
				}
			}

			string innerLabelPath = "Label";
			string outerLabelPath = "Title";
			string valuePath = "Value";
			// The funnel reads each item's properties by name, so these strings must match the
			// DataVisualizationItemData property names. FixPropertyName adapts each name before it
			// is used.
			_funnelChart.InnerLabelMemberPath = NativeReflectorUtility.FixPropertyName(innerLabelPath);
            _funnelChart.OuterLabelMemberPath = NativeReflectorUtility.FixPropertyName(outerLabelPath);
			_funnelChart.ValueMemberPath = NativeReflectorUtility.FixPropertyName(valuePath);

            _funnelChart.HighlightedValueMemberPath = highlightedData != null ? NativeReflectorUtility.FixPropertyName(BaseVisualization.HIGHLIGTHED_VALUE_MEMBER_PATH) : null;
            _funnelChart.ItemsSource = dataItems;
            var widget = WidgetWrapper.Widget;
			string fieldName = DataTableResultHelper.GetNameForColumnAtIndex(data, labelColIndex);

			if (dataItems.Count > 0)
			{
				var brushes = new CPList();
				for (int i = 0; i < dataItems.Count; i++)
				{
					string dItemLabel = ((DataVisualizationItemData)dataItems[i]).Title;

					// The default color comes from the theme palette at the item's position,
					// shifted by BrushOffsetIndex. The widget delegate then returns the final
					// color for this label field and item title, so a series color chosen
					// elsewhere takes precedence.
					var offset = VisualizationHelper.ResolveBrushForIndex(Theme, BrushOffsetIndex, i);
					var offsetColor = NativeColorUtility.ConvertIntToNativeColor(offset);
					var brushColor = NativeColorUtility.ConvertNativeColorToInt(
						WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, offsetColor, fieldName, dItemLabel));

					brushes.Add(NativeColorUtility.ConvertIntToNativeColor(brushColor));
				}
				_funnelChart.SetBrushes(brushes);
				_funnelChart.LabelColor = ColorUtility.TransitionAlpha(Theme.ForegroundColor, DashboardTheme.OPACITY_90);
			}
		}
		protected override void ProcessDataForAdditionalUIElements()
		{
		}
		protected override void SetLegend(RVItemLegend legend)
		{
			_funnelChart.Legend = legend;
		}


		// Measuring
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			// The funnel fills the area below the legend, whose height base.SizeChanged has just
			// stored in HeightOffset.
			MeasureView(_funnelChart, 0, HeightOffset, w, h - HeightOffset);
		}

		protected override NativePoint GetChartRelativePointFromPlotAreaPoint(float x, float y)
		{
			// Plot-area coordinates are moved into chart coordinates by adding the plot area's
			// origin.
			NativePoint origin = _funnelChart.GetPlotAreaOrigin();
			return new NativePoint(origin.X + x, origin.Y + y);
		}
	}

}
