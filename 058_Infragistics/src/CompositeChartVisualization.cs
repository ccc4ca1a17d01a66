/*
 * Builds a composite category chart from two measure groups, Chart1 and Chart2 of the data spec,
 * and draws each group with its own chart type. ProcessData resolves the labels once and calls
 * ProcessChart for both groups, with the CompositeChartTypesSwapped flag deciding which group is
 * added first. ProcessChart works out each group's data columns, axis and starting colour index,
 * then passes every visible column to ProcessCompositeColumn. That method either adds the column
 * to a stack or adds it as a plain series.
 */
using System.Collections.Generic;

namespace Infragistics
{
    public class CompositeChartVisualization : CategoryChartVisualization
    {
        public CompositeChartVisualization(string contextId) : base(contextId) {
        }
        
        /// <summary>
        /// Axis bounds that are null-wrapped in the settings are passed to the chart as NaN rather
        /// than as a number, and each axis gets its own logarithmic flag.
        /// </summary>
        protected override void ApplyCategoryChartSettings(Infragistics.ReportPlus.DashboardModel.ChartVisualizationSettings settings) {
            CategoryChart categoryChart = (CategoryChart)base.Chart;
            categoryChart.AlignNumericAxesByZero = false;
            categoryChart.LeftAxisMax = !Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.IsNullDouble(settings.LeftAxisMaxValue) ? Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.UnwrapDouble(settings.LeftAxisMaxValue) : double.NaN;
            categoryChart.LeftAxisMin = !Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.IsNullDouble(settings.LeftAxisMinValue) ? Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.UnwrapDouble(settings.LeftAxisMinValue) : double.NaN;
			categoryChart.YAxisLeftIsLogarithmic = settings.LeftAxisLogarithmic;
			categoryChart.RightAxisMax = !Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.IsNullDouble(settings.RightAxisMaxValue) ? Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.UnwrapDouble(settings.RightAxisMaxValue) : double.NaN;
            categoryChart.RightAxisMin = !Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.IsNullDouble(settings.RightAxisMinValue) ? Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.UnwrapDouble(settings.RightAxisMinValue) : double.NaN;
			categoryChart.YAxisRightIsLogarithmic = settings.RightAxisLogarithmic;
			// Existing trendlines are cleared only when the trendline type is None; for any other
			// type they are left as they are.
			if (this.Settings.TrendlineType == Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.None) {
				categoryChart.RemoveAllTrendlines();
			}
		}
		
        /// <summary>
        /// The colour comes from the series index, and only when the title is shorter than the key
        /// does the widget delegate get to override it by title. The seriesKey argument is null for
        /// the first stacked column of a group, so that column is demoted to a Column series. For
        /// example, with stacked columns A, B and C, A becomes a plain series, and B and C are
        /// stacked onto the key A that ProcessChart stores after the first call.
        /// </summary>
        private void ProcessCompositeColumn(double[] data, object[] labels, Infragistics.ReportPlus.DashboardModel.DashboardChartType type, YAxisLocation yAxisLocation, string key, string title, int index, string seriesKey) {
            var widget = this.WidgetWrapper.Widget;
			int color = this.ResolveBrushForSeriesIndex(index);
			System.Windows.Media.Color nativeColor = NativeColorUtility.ConvertIntToNativeColor(color);
			if (title.Length < key.Length) {
				color = NativeColorUtility.ConvertNativeColorToInt(this.WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, nativeColor, title, null));
			}

			CategoryChart categoryChart = (CategoryChart)base.Chart;
			
			// If this one should be a stacked column, demote to normal column if not a valid series key, else make a stack
			if (type == Infragistics.ReportPlus.DashboardModel.DashboardChartType.Stacked) {
				if (!CPStringUtility.IsNullOrEmpty(seriesKey)) {
					System.Windows.Media.Color c = ColorUtility.ConvertToNative(color);
					// The same converted colour is passed for both colour arguments, and the
					// method returns early so the column is not also added by AddSeries below.
					categoryChart.AddStackWithValuesTo(seriesKey, data, c, title, key, c, 0f);
					return;
				}
				type = Infragistics.ReportPlus.DashboardModel.DashboardChartType.Column;
			}
			categoryChart.AddSeries(data, labels, VisualizationHelper.ConvertToCategoryDataItemType(VisualizationHelper.ConvertTolVisualizationType(type)), ColorUtility.ConvertToNative(color), yAxisLocation, title, key);
        }
		
		/// <summary>
		/// Reports data only when the base check passes and the spec is a composite spec whose
		/// Chart1 and Chart2 lists are both non-null and non-empty. A missing or empty group yields
		/// false.
		/// </summary>
		protected override bool HasData()
		{
			if (base.HasData())
			{
				Infragistics.ReportPlus.DashboardModel.CompositeChartVisualizationDataSpec dataSpec =
					this.WidgetWrapper.Widget.VisualizationDataSpec as Infragistics.ReportPlus.DashboardModel.CompositeChartVisualizationDataSpec;
				return dataSpec != null && dataSpec.Chart1 != null && dataSpec.Chart1.Count > 0 && dataSpec.Chart2 != null && dataSpec.Chart2.Count > 0;
			}

			return false;
		}

        protected override void ProcessData(Infragistics.ReportPlus.DataLayer.IDataTableResult data, int labelColumnIndex) {
            var categorySettings = this.Settings;
            object [] labels = DataTableResultHelper.ResolveLabels(data, labelColumnIndex);
			// The compositeChart can either be a bar or a line.
			this.ProcessChart(labels, data, !categorySettings.CompositeChartTypesSwapped);
			// process the second set of columns too
			this.ProcessChart(labels, data, categorySettings.CompositeChartTypesSwapped);
       }

		/// <summary>
		/// Data columns start at 1. For the second group, the offset skips the visible measures of
		/// Chart1, and index counts Chart1's non-hidden measures so that brush colours continue
		/// from the first group. For example, if Chart1 has two visible measures, Chart2 reads from
		/// column 3 and colours from index 2.
		/// </summary>
		private void ProcessChart(object[] labels, Infragistics.ReportPlus.DataLayer.IDataTableResult data, bool isChart1)
		{
			bool formatted = false;
			var categorySettings = this.Settings;
			string seriesKey = null; //used for stacking the column
				
			var compositeDataSpec = (Infragistics.ReportPlus.DashboardModel.CompositeChartVisualizationDataSpec)this.WidgetWrapper.Widget.VisualizationDataSpec;
			YAxisLocation yAxisLocation = YAxisLocation.Left;
			List<Infragistics.ReportPlus.DashboardModel.MeasureColumnSpec> measureList = compositeDataSpec.Chart1;
			var columnOffset = 1;
			Infragistics.ReportPlus.DashboardModel.DashboardChartType type = categorySettings.CompositeChartType1;
			int index = 0;

			if (!isChart1)
			{
				// In single-axis mode the second group shares the left axis instead of using the
				// right one.
				yAxisLocation = categorySettings.SingleAxisMode ? YAxisLocation.Left : YAxisLocation.Right;
				columnOffset += Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec.GetVisibleMeasureCount(measureList);
				measureList = compositeDataSpec.Chart2;
				type = categorySettings.CompositeChartType2;
				for (var i = 0; i < compositeDataSpec.Chart1.Count; i++) {
					if (!compositeDataSpec.Chart1[i].IsHidden) {
						index++;
					}
				}
			}
			
			var measureCount = Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec.GetVisibleMeasureCount(measureList);
			for (var i = 0; i < measureCount; i++)
			{
				var dataIndex = columnOffset + i;
				this.ProcessCompositeColumn(DataTableResultHelper.ResolveValues(data, dataIndex), labels, type, yAxisLocation,
											DataTableResultHelper.GetNameForColumnAtIndex(data, dataIndex),
											DataTableResultHelper.GetLabelForColumnAtIndex(data, dataIndex),
											index, seriesKey);
				// Formatting is taken from the first column of each group only. The second group
				// formats the secondary axis, and does nothing when it shares the left axis.
				if (!formatted)
				{
					if (isChart1)
					{
						this.ApplyFormattingForColumn(DataTableResultHelper.GetColumnAtIndex(data, dataIndex));
						formatted = true;
					} else if (!categorySettings.SingleAxisMode)
					{
						this.ApplyFormattingSecondaryAxisForColumn(DataTableResultHelper.GetColumnAtIndex(data, dataIndex));
						formatted = true;
					}
				}
				
				// Only the first stacked column's name is recorded, and every later column in this
				// group stacks onto it.
				if (type == Infragistics.ReportPlus.DashboardModel.DashboardChartType.Stacked && CPStringUtility.IsNullOrEmpty(seriesKey))
				{
					seriesKey = DataTableResultHelper.GetNameForColumnAtIndex(data, dataIndex);
				}
				
				// The index advances once per column, so each series gets the next brush.
				index++;
			}
		}
            
    }
}
