/*
 * Draws a financial price series from a data table, as OHLC when the widget type is OHLC_Chart.
 * ProcessData decides which columns hold open, high, low and close, reads their values into arrays
 * and passes them to AddFinancialSeries, which reuses or creates the shared axes, builds the
 * series and adds highlight and crosshair layers. ProcessData stores the chosen column indexes on
 * the instance, and ExtractCategoryToolTipInfo reads them later to build tooltip rows, so tooltips
 * only show prices once ProcessData has run.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.Elements;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	/// <summary>
	/// Core view for rendering Financial Charts
	/// </summary>
	public class FinancialVisualization : CategoryDataChartVisualization
	{
		public FinancialVisualization (string contextId) : base (contextId)
		{

		}

		#region Data

		protected
		void
			AddFinancialSeries (
				double[] open,
				double[] high, 
				double[] low, 
				double[] close, 
				object[] dates, 
				object[] labels,
				int color, 
				int negativeColor,
				FormattingSpec formatting,
				RVDataChartNumericAxisLocation numericAxisLocation, 
				string title, 
				string key,
				bool animate
			)
		{
			// Until this class has created a left Y axis, any NumericAxisLeft value is dropped
			// before the numeric axis is built below.
			if (!HasCreatedYAxisLeft)
			{
				this.NumericAxisLeft = null;
			}
			bool createdXAxis = false;
			bool createdLeftAxis = false;
			IRVDataVisualizationNativeElement secondarySeries = null;
			// Only the first series gets visible X labels with margins; later series share the
			// axis (UseSharedXAxis below) and get hidden label settings. createdXAxis records that
			// this call must add the axis to the chart.
			if (!HasCreatedXAxis)
			{
				this.XAxisLabelSettings = CreateAxisLabelSettings (10, 10, 10, 10);
				HasCreatedXAxis = true;
				createdXAxis = true;
			}
			else
			{
				this.XAxisLabelSettings = new RVDataChartAxisLabelSettings ();
				this.XAxisLabelSettings.SetIsVisible (false);
			}

			// Left label settings are only made for a left-side axis; for any other location
			// createdLeftAxis stays false and the numeric axis is not added to the chart here.
			if (!HasCreatedYAxisLeft && numericAxisLocation == RVDataChartNumericAxisLocation.Left)
			{
				this.YAxisLabelSettingsLeft = CreateAxisLabelSettings (0, 5, 10, 0);
				HasCreatedYAxisLeft = true;
				createdLeftAxis = true;
			}

			bool isOHLC = this.WidgetWrapper.WidgetType == VisualizationType.OHLC_Chart;

			ToggleAxisVisibility (true);

			UseSharedXAxis = true;
			UseSharedYAxis = true;

			// The arrays are packed into one item per row; the axis and series below bind to these
			// items by property name, so the strings passed must match DataVisualizationItemData
			// property names.
			CPList dataItems = ProcessFinancialDataColumn (open, high, low, close, dates, labels, key, title, color);
			var numericYAxis = CreateNumericYAxis (formatting, numericAxisLocation);
			IRVDataVisualizationNativeElement xAxis;
			// The axis type follows the first item's Date: a string gives a category axis, any
			// other value gives an ordinal time axis. An empty list also falls through to the
			// ordinal time axis.
			if (dataItems.Count > 0 && (((DataVisualizationItemData) dataItems[0]).Date is string))
			{
				xAxis = CreateCategoryXAxis (dataItems, "Date");
			}
			else {
				xAxis = CreateOrdinalTimeXAxis (dataItems, "Date");
			}

			RVDataChartFinancialPriceSeries dataSeries = CreateFinancialSeries (dataItems, 
															xAxis, 
															numericYAxis, 
															negativeColor,
															"OpenValue",
															"HighValue",
															"LowValue",
															"CloseValue",
															"VolumeValue",
															title,
															animate,
															isOHLC
															);
			

			// Axes are added only by the call that created them, so adding more series later does
			// not add the same axis again.
			if (createdXAxis)
			{
				this.DataChart.AddAxis((DashboardChartType)NativeViz.VisualTypes.BarChart, xAxis);
			}
			if (createdLeftAxis) 
			{
				this.DataChart.AddAxis((DashboardChartType)NativeViz.VisualTypes.BarChart, numericYAxis);
			}
			this.DataChart.AddSeries (dataSeries);

			// Any axis that is not an ordinal time axis is cast to a category axis, matching the
			// two choices made above.
			if (xAxis is RVDataChartOrdinalTimeXAxis)
			{
				((RVDataChartOrdinalTimeXAxis)xAxis).SetUseEnhancedIntervalManagement (true);
			}
			else {
				((RVDataChartCategoryXAxis)xAxis).SetUseEnhancedIntervalManagement (true);
			}
			// The highlight and crosshair layers are attached to the new price series and drawn in
			// the positive color.
			secondarySeries = dataSeries;
			this.DataChart.IsHidden = false;
			AddCategoryHighlightLayer(secondarySeries, color);
			AddCrosshairLayer(secondarySeries, color);
		}

		/// <summary>
		/// Resolves the number format of the column at colIndex in the widget's data table and
		/// turns on the grouping separator for it, so tooltip prices are shown with grouped digits.
		/// </summary>
		private NumberFormattingSpec EnableGroupingSeparatorForIndex(int colIndex) 
		{
			NumberFormattingSpec numberSpec = DataTableResultHelper.ResolveNumberSpec (this.WidgetWrapper.Data.Table.GetColumn (colIndex));
			numberSpec.ShowGroupingSeparator = true;
			return numberSpec;
		}

		/// <summary>
		/// Builds four tooltip rows (open, high, low, close) for each item, with spacers kept as
		/// they are. Returns null when the input is not a list, the list is empty, or no price
		/// column was found (all indexes -1).
		/// </summary>
		protected override CPList ExtractCategoryToolTipInfo(object tooltipsObject) 
		{
			if (tooltipsObject is CPList && this.OpenColumnIndex > -1) {
				CPList tooltipItems = (CPList) tooltipsObject;
				if (tooltipItems.Count > 0)
				{
					CPList resultListItems = new CPList();
					for (int j = 0; j < tooltipItems.Count; j++)
					{
						TooltipItem tooltipItem = (TooltipItem) tooltipItems[j];

						// Spacers pass through one for one, while every other item becomes four
						// rows; for example two price items and one spacer give nine entries.
						if (tooltipItem.isSpacer)
							resultListItems.Add(new CPPopupListItemSpacer(this.ContextId));
						else {
							NumberFormattingSpec openNumberSpec = EnableGroupingSeparatorForIndex(this.OpenColumnIndex);
							NumberFormattingSpec highNumberSpec = EnableGroupingSeparatorForIndex(this.HighColumnIndex);
							NumberFormattingSpec lowNumberSpec = EnableGroupingSeparatorForIndex(this.LowColumnIndex);
							NumberFormattingSpec closeNumberSpec = EnableGroupingSeparatorForIndex(this.CloseColumnIndex);

							// tooltipItem.index is used as the row number in the widget's data
							// table, read from the four stored price columns.
							object open = DataTableResultHelper.GetCellValue(this.WidgetWrapper.Data, tooltipItem.index, this.OpenColumnIndex);
							object high = DataTableResultHelper.GetCellValue(this.WidgetWrapper.Data, tooltipItem.index, this.HighColumnIndex);
							object low = DataTableResultHelper.GetCellValue(this.WidgetWrapper.Data, tooltipItem.index, this.LowColumnIndex);
							object close = DataTableResultHelper.GetCellValue(this.WidgetWrapper.Data, tooltipItem.index, this.CloseColumnIndex);

							string openText = GetFormattedNumberValue(open, openNumberSpec);
							string highText = GetFormattedNumberValue(high, highNumberSpec);
							string lowText = GetFormattedNumberValue(low, lowNumberSpec);
							string closeText = GetFormattedNumberValue(close, closeNumberSpec);

							resultListItems.Add(new TooltipPopupItem(this.ContextId, NativeEMLocalizeUtil.Localize("FinancialOpen"), openText, null));
							resultListItems.Add(new TooltipPopupItem(this.ContextId, NativeEMLocalizeUtil.Localize("FinancialHigh"), highText, null));
							resultListItems.Add(new TooltipPopupItem(this.ContextId, NativeEMLocalizeUtil.Localize("FinancialLow"), lowText, null));
							resultListItems.Add(new TooltipPopupItem(this.ContextId, NativeEMLocalizeUtil.Localize("FinancialClose"), closeText, null));
						}
					}
					return resultListItems;
				}
			}
			return null;
		}
		#endregion

		#region ProcessData
		/// <summary>
		/// Picks the price columns, reads their values and adds one financial series when the label
		/// column has a name.
		/// </summary>
		protected override void ProcessData (IDataTableResult data, int labelColumnIndex, bool animate, IDataTableResult highlightedData) {
			ChartVisualizationSettings settings = this.Settings;

			// A financial data spec with at least five columns uses a fixed layout: label in
			// column 0, then open, high, low and close in columns 1 to 4. The passed
			// labelColumnIndex is replaced in this case.
			if (this.WidgetWrapper.Widget.VisualizationDataSpec is FinancialVisualizationDataSpec && data.Table.ColumnCount >= 5)
			{
				labelColumnIndex = 0;
				OpenColumnIndex = 1;
				HighColumnIndex = 2;
				LowColumnIndex = 3;
				CloseColumnIndex = 4;
			}
			else {
				if (settings.Financial != null)
				{
					OpenColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName (data, settings.Financial.FinancialOpenField);
					HighColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName (data, settings.Financial.FinancialHighField);
					LowColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName (data, settings.Financial.FinancialLowField);
					CloseColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName (data, settings.Financial.FinancialCloseField);
				}
				// The guess also runs when field settings exist but the open field name did not
				// resolve to a column.
				if (settings.Financial == null || OpenColumnIndex == -1)
				{
					// Guess the columns used
					if (DataTableResultHelper.ResolveNumericColumns (data).Count > 0)
					{
						OpenColumnIndex = DataTableResultHelper.ResolveFirstNumericColumn (data);
						// Each price takes the next numeric column after the previous one; if that
						// lookup returns a lower index, Math.Max keeps the previous column. So a
						// table whose lookups find nothing after the first numeric column ends
						// with all four indexes on that one column.
						HighColumnIndex = Math.Max (OpenColumnIndex, DataTableResultHelper.ResolveNextNumericColumn (data, OpenColumnIndex + 1));
						LowColumnIndex = Math.Max (HighColumnIndex, DataTableResultHelper.ResolveNextNumericColumn (data, HighColumnIndex + 1));
						CloseColumnIndex = Math.Max (LowColumnIndex, DataTableResultHelper.ResolveNextNumericColumn (data, LowColumnIndex + 1));
					}
					else {
						// With no numeric columns, all four indexes become -1 and every price
						// array below is filled with zeros.
						CloseColumnIndex = LowColumnIndex = HighColumnIndex = OpenColumnIndex = -1;
					}
				}
			}

			object[] labels = DataTableResultHelper.ResolveLabels (data, labelColumnIndex);
			// A missing column still yields one zero per row, so all four arrays keep the row
			// count and the series gets one point per row.
			double[] high = (HighColumnIndex == -1) ? new double[data.Table.RowCount] : DataTableResultHelper.ResolveValues (data, HighColumnIndex);
			double[] low = (LowColumnIndex == -1) ? new double[data.Table.RowCount] : DataTableResultHelper.ResolveValues (data, LowColumnIndex);
			double[] open = (OpenColumnIndex == -1) ? new double[data.Table.RowCount] : DataTableResultHelper.ResolveValues (data, OpenColumnIndex);
			double[] close = (CloseColumnIndex == -1) ? new double[data.Table.RowCount] : DataTableResultHelper.ResolveValues (data, CloseColumnIndex);

			// Formatting is taken from the open column alone.
			if (OpenColumnIndex > -1)
			{
				DataColumn openColumn = DataTableResultHelper.GetColumnAtIndex (data, OpenColumnIndex);
				ApplyFormattingForColumn (openColumn);
			}

			// The label column's name serves as both the series key and its title; when it is
			// null, no series is added.
			string valueUniqueName = DataTableResultHelper.GetLabelForColumnAtIndex (data, labelColumnIndex);
			if (valueUniqueName != null)
			{
				// Dates always come from column 0, whatever labelColumnIndex is.
				object[] columnDates = DataTableResultHelper.GetCellsForColumnAtIndex (data, 0);
				// The axis format comes from the open column of the widget's data table, not from
				// the data argument; with no open column it is null.
				NumberFormattingSpec numberSpec = (this.OpenColumnIndex > -1) ? DataTableResultHelper.ResolveNumberSpec (this.WidgetWrapper.Data.Table.GetColumn (this.OpenColumnIndex)) : null;
				this.AddFinancialSeries (open, high, low, close, columnDates, labels,
										Theme.CFHiColor, Theme.CFLowColor,
										numberSpec,
										RVDataChartNumericAxisLocation.Left,
										DataTableResultHelper.GetLabelForColumnAtIndex (data, labelColumnIndex),
										valueUniqueName, animate);
			}
		}

		#endregion
	}
}
