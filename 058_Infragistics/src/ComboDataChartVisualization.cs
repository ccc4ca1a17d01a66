/*
 * Builds a two-part combo chart from a composite data spec whose measure groups Chart1 and Chart2
 * are each drawn with their own chart type from the settings. ProcessData resolves the category
 * labels, sets the highlighting mode, then calls ProcessChart once per group, with the swapped
 * flag deciding which group goes first. ProcessChart maps each visible measure of a group to its
 * table column, picks its formatting and passes it to ProcessCompositeColumn, which resolves a
 * color and adds the series. Color indexes run on across both groups, and a callout layer may
 * follow one group.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.Behaviors;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Behaviors;
using Infragistics.Reveal.Charts;
using Infragistics.Reveal.Common;
using Infragistics.Contexts;
using EM;


namespace Infragistics
{
	public class ComboDataChartVisualization : CategoryDataChartVisualization
	{
		public ComboDataChartVisualization(String contextId)
			: base(contextId)
		{
		}


		/// <summary>
		/// Maps a combo chart type to the visualization type used for callout label placement; any
		/// type not listed falls back to ColumnChart.
		/// </summary>
		protected VisualizationType ConvertChartTypeToVisualizationType(DashboardChartType chartType)
		{
			switch (chartType)
			{
				case DashboardChartType.Column:
					return VisualizationType.ColumnChart;
				case DashboardChartType.Stacked_Column:
					return VisualizationType.StackedColumnChart;
				case DashboardChartType.Area:
					return VisualizationType.AreaChart;
				case DashboardChartType.Line:
					return VisualizationType.LineChart;
				case DashboardChartType.Step_Area:
					return VisualizationType.StepAreaChart;
				case DashboardChartType.Step_Line:
					return VisualizationType.StepLineChart;
				case DashboardChartType.Spline_Area:
					return VisualizationType.SplineAreaChart;
				default:
					return VisualizationType.ColumnChart;
			}
		}

		/// <summary>
		/// Set by ProcessCompositeColumn on every series, so it holds the type of the last series
		/// added during the latest ProcessData.
		/// </summary>
		DashboardChartType ComboColumnType;

		protected override DashboardChartType GetComboColumnType()
		{
			return this.ComboColumnType;
		}

		/// <summary>
		/// Both groups must hold at least one measure; the counts include hidden measures, so a
		/// group of only hidden measures still passes.
		/// </summary>
		protected override Boolean HasData()
		{
			if (base.HasData())
			{
				CompositeChartVisualizationDataSpec cds = this.WidgetWrapper.Widget.VisualizationDataSpec as CompositeChartVisualizationDataSpec;
				return cds != null
					&& cds.Chart1 != null
					&& cds.Chart1.Count > 0
					&& cds.Chart2 != null
					&& cds.Chart2.Count > 0;
			}

			return false;
		}

		private void ProcessChart(object[] labels, IDataTableResult data, bool isChart1, bool animate)
		{
			ChartVisualizationSettings settings = this.Settings;

			String stackOrderKey = null; // For Stacked Chart
			int countSeriesSameType = 0;

			CompositeChartVisualizationDataSpec visualizationDataspec = (CompositeChartVisualizationDataSpec)this.WidgetWrapper.Widget.VisualizationDataSpec;

			// Chart1 defaults: left axis, measure columns starting at index 1, first color index.
			RVDataChartNumericAxisLocation yAxisLocation = RVDataChartNumericAxisLocation.Left;
			List<MeasureColumnSpec> charts = visualizationDataspec.Chart1;
			int index = 1;
			DashboardChartType chartType = settings.CompositeChartType1;
			int brushIndex = 0;

			if (!isChart1)
			{
				yAxisLocation = settings.SingleAxisMode ? RVDataChartNumericAxisLocation.Left : RVDataChartNumericAxisLocation.Right;
				// Chart2 columns follow Chart1's visible measures, e.g. three visible Chart1
				// measures put Chart2's first measure at column 4.
				index += VisualizationDataSpec.GetVisibleMeasureCount(charts);
				charts = visualizationDataspec.Chart2;
				chartType = settings.CompositeChartType2;

				// Counting Chart1's visible measures makes Chart2's colors continue where Chart1's
				// stopped instead of reusing them.
				for (int i = 0; i < visualizationDataspec.Chart1.Count; i++)
				{
					if (!visualizationDataspec.Chart1[i].IsHidden)
						brushIndex++;
				}
			}

			// Despite the name, this is the visible measure count of whichever group is being
			// processed.
			int chart2Count = VisualizationDataSpec.GetVisibleMeasureCount(charts);

			for (int ci = 0; ci < chart2Count; ci++)
			{
				FormattingSpec formatting = null;
				int columnIndex = index + ci;
				TableColumn tableColumn = data.Table.GetColumn(columnIndex);
				
				DashboardDataType type = data.Table.GetDataColumn(columnIndex).type;
				// Uses the column's own formatting when present, otherwise a default chosen by the
				// column's data type.
				if (formatting == null)
					formatting = tableColumn.Formatting == null ? DashboardModelUtils.GetDefaultFormattingSpec(type) : tableColumn.Formatting;

				this.ProcessCompositeColumn(data, DataTableResultHelper.ResolveValues(data, columnIndex), labels, chartType, yAxisLocation,
					formatting, DataTableResultHelper.GetNameForColumnAtIndex(data, columnIndex),
					DataTableResultHelper.GetLabelForColumnAtIndex(data, columnIndex), brushIndex, stackOrderKey, animate);

				// The first stacked series gets a null key; every later series in the group
				// receives the first series' name as its stack order key.
				if (chartType == DashboardChartType.Stacked_Column && CPStringUtility.IsNullOrEmpty(stackOrderKey))
					stackOrderKey = DataTableResultHelper.GetNameForColumnAtIndex(data, columnIndex);

				brushIndex++;
				countSeriesSameType++;
			}

			bool isColumn = (chartType == DashboardChartType.Column);
			bool isStacked = (chartType == DashboardChartType.Stacked_Column);
			// Column groups always qualify; stacked groups never do; other types qualify only with
			// at most two series, e.g. three line series get no callouts.
			bool addCalloutLayer = isColumn || (!isColumn && !isStacked && countSeriesSameType <= 2); // default behavior is to not show callouts if there are more then 2 data series

			if (addCalloutLayer)
			{
				// Callouts are skipped for the group processed first, so only the second call to
				// ProcessChart can add the layer.
				if ((!settings.CompositeChartTypesSwapped && isChart1) || (settings.CompositeChartTypesSwapped && !isChart1))
					return;

				CPTheme theme = this.CurrentTheme;
				RVDataChartCalloutLayer calloutSeries = new RVDataChartCalloutLayer();
				calloutSeries.SetTextColor(theme.ForegroundColor.Color);
				calloutSeries.SetFont(theme.MediumFont, this.CurrentTheme.FontSizeSecondary);
				calloutSeries.SetFormattingSpec(this.NumericAxisFormattingSpecs);

				// Label positioning is set only when both groups are plain columns.
				if (settings.CompositeChartType1 == DashboardChartType.Column && settings.CompositeChartType2 == DashboardChartType.Column)
					calloutSeries.SetVisualizationForLabelPosition(ConvertChartTypeToVisualizationType(chartType));

				this.DataChart.AddSeries(calloutSeries);
				if ((!settings.CompositeChartTypesSwapped && isChart1) || (settings.CompositeChartTypesSwapped && !isChart1))
					this.CalloutLayer = calloutSeries;
			}
		}

		private void ProcessCompositeColumn(IDataTableResult table, double[] data, object[] labels, DashboardChartType type, RVDataChartNumericAxisLocation yAxisLocation, 
			FormattingSpec formatting, String key, String title, int index, String seriesKey, bool animate)
		{
			this.ComboColumnType = type;
			var widget = this.WidgetWrapper.Widget;

			// The default color comes from the running series index; when the title is shorter
			// than the key, the widget delegate is asked for the series color instead, given the
			// title and that default.
			int seriesBrushIndex = this.ResolveBrushForSeriesIndex(index);
			var brush = NativeColorUtility.ConvertIntToNativeColor(seriesBrushIndex);
			if (title.Length < key.Length)
				seriesBrushIndex = NativeColorUtility.ConvertNativeColorToInt(this.WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, brush, title, null));

			AddSeries(
				table.Table, 
				data, 
				null,
				labels, 
				formatting: formatting,
				yAxisLocation: yAxisLocation,
				key: key,
				title: title,
				colorIndex: seriesBrushIndex,
				colorIndex2: seriesBrushIndex,
				animate: animate);
		}

		#region Data Processing
		protected override void ProcessData(IDataTableResult data, int labelColumnIndex, bool animate, IDataTableResult highlightedData)
		{
			ChartVisualizationSettings settings = this.Settings;

			object[] labels = DataTableResultHelper.ResolveLabels(data, labelColumnIndex);

			// Reset first so a mode from an earlier render does not carry over.
			this.DataChart.UseNearestItemsHighlightingBehavior = false;
			if (settings.CompositeChartType1 == DashboardChartType.Stacked_Column
				|| settings.CompositeChartType2 == DashboardChartType.Stacked_Column
				|| settings.CompositeChartType1 == DashboardChartType.Column
				|| settings.CompositeChartType2 == DashboardChartType.Column)
			{
				this.DataChart.UseNearestItemsHighlightingBehavior = true;
			}

			// When not swapped, Chart1 is processed first; when swapped, Chart2 is processed
			// first.
			this.ProcessChart(labels, data, !settings.CompositeChartTypesSwapped, animate);
			this.ProcessChart(labels, data, settings.CompositeChartTypesSwapped, animate);
		}
		#endregion //Data Processing
	}
}
