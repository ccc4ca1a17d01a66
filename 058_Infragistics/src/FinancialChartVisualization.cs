/*
 * Plots a single financial series built from open, high, low and close value columns. ProcessData
 * chooses those columns in one of three ways. With a financial data spec and at least five
 * columns, it uses fixed positions 1 to 4 with labels in column 0. Otherwise it looks up the field
 * names in the settings, and when there are no settings or the open field isn't found, it takes
 * successive numeric columns. The chosen indices stay in protected fields, which the getters
 * expose. Tooltips rename each entry with a localized key.
 */
using System;

namespace Infragistics
{
	public class FinancialChartVisualization : CategoryChartVisualization
	{
		private FinancialDataItemType _financialType;

		protected int HighColumnIndex;
		protected int LowColumnIndex;
		protected int OpenColumnIndex;
		protected int CloseColumnIndex;

		/// <summary>
		/// The stored type is passed unchanged to AddFinancialSeries on every ProcessData call.
		/// </summary>
		public FinancialChartVisualization(string contextId, FinancialDataItemType type) : base(contextId)
		{
			this._financialType = type;
		}

		public int GetHighColIndex() { return this.HighColumnIndex; }
		public int GetLowColIndex() { return this.LowColumnIndex; }
		public int GetOpenColIndex() { return this.OpenColumnIndex; }
		public int GetCloseColIndex() { return this.CloseColumnIndex; }

		protected override void ProcessData(Infragistics.ReportPlus.DataLayer.IDataTableResult data, int labelColumnIndex)
		{
			var categorySettings = this.Settings;
			//default the indices in case the settings dont exist
			if (this.WidgetWrapper.Widget.VisualizationDataSpec is  Infragistics.ReportPlus.DashboardModel.FinancialVisualizationDataSpec &&
				data.Table.ColumnCount >= 5) {
				labelColumnIndex = 0;
				OpenColumnIndex = 1;
				HighColumnIndex = 2;
				LowColumnIndex = 3;
				CloseColumnIndex = 4;
			} else {
				if (categorySettings.Financial != null) {
					this.OpenColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, categorySettings.Financial.FinancialOpenField);
					this.HighColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, categorySettings.Financial.FinancialHighField);
					this.LowColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, categorySettings.Financial.FinancialLowField);
					this.CloseColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, categorySettings.Financial.FinancialCloseField);
				}

				// Math.Max keeps the indices non-decreasing, so a next-column lookup that returns
				// a lower value reuses the previous column. For example, with numeric columns only
				// at 2 and 5, open is 2, high is 5, and low and close stay at 5 if the further
				// lookups give lower values.
				if (categorySettings.Financial == null || OpenColumnIndex == -1) {
					if (DataTableResultHelper.ResolveNumericColumns(data).Count > 0) {
						this.OpenColumnIndex = DataTableResultHelper.ResolveFirstNumericColumn(data);
						this.HighColumnIndex = Math.Max(this.OpenColumnIndex, DataTableResultHelper.ResolveNextNumericColumn(data, this.OpenColumnIndex + 1));
						this.LowColumnIndex = Math.Max(this.HighColumnIndex, DataTableResultHelper.ResolveNextNumericColumn(data, this.HighColumnIndex + 1));
						this.CloseColumnIndex = Math.Max(this.LowColumnIndex, DataTableResultHelper.ResolveNextNumericColumn(data, this.LowColumnIndex + 1));
					} else {
						// Without any numeric column, all four indices become -1, and the value
						// arrays below are zero-filled.
						this.HighColumnIndex = this.LowColumnIndex = this.OpenColumnIndex = this.CloseColumnIndex = -1;
					}
				}
			}


			object [] labels 	= DataTableResultHelper.ResolveLabels(data, labelColumnIndex);
			// Any missing column yields a zero-filled array with one entry per table row, so all
			// four arrays keep the same length.
			double[] highs		= HighColumnIndex == -1 ? new double[data.Table.RowCount] : DataTableResultHelper.ResolveValues(data, HighColumnIndex);
			double[] lows		= LowColumnIndex == -1 ? new double[data.Table.RowCount] : DataTableResultHelper.ResolveValues(data, LowColumnIndex);
			double[] opens		= OpenColumnIndex == -1 ? new double[data.Table.RowCount] : DataTableResultHelper.ResolveValues(data, OpenColumnIndex);
			double[] closes		= CloseColumnIndex == -1 ? new double[data.Table.RowCount] : DataTableResultHelper.ResolveValues(data, CloseColumnIndex);


			// Axis formatting is taken from the open column alone.
			if (OpenColumnIndex > -1) {				
				this.ApplyFormattingForColumn(DataTableResultHelper.GetColumnAtIndex(data, OpenColumnIndex));
			}

			var categoryChart = (CategoryChart)this.Chart;
			string seriesKey = DataTableResultHelper.GetLabelForColumnAtIndex(data, labelColumnIndex);
			// A series is added only when the label column has a label. That label serves as both
			// title and key, the volume array is empty, and the trendline uses the first brush.
			if (seriesKey != null) {
				categoryChart.AddFinancialSeries(opens, highs, lows, closes, new long[0], labels, this._financialType,
												 ColorUtility.ConvertToNative(this.Theme.CFHiColor), ColorUtility.ConvertToNative(this.Theme.CFLowColor),
												 YAxisLocation.Left,
												 DataTableResultHelper.GetLabelForColumnAtIndex(data, labelColumnIndex),
												 seriesKey);
				this.SetTrendLine(seriesKey, ResolveBrushForSeriesIndex(0));
			}
		}
		
		
		public override void ApplySettings()
		{
			base.ApplySettings();
			// The legend is hidden after the base settings are applied, so a base setting cannot
			// show it again.
			this.Chart.LegendLocation = LegendLocation.Hidden;
	    }

		/// <summary>
		/// Each tooltip item becomes a popup entry whose caption is the localized string for
		/// Financial plus the item's series key; for example, a key of High looks up FinancialHigh.
		/// Input that is not a list yields null.
		/// </summary>
		protected override CPList ExtractToolTipInfo(object tooltipsObject)
		{
			if (tooltipsObject is CPList)
			{
				CPList list = (CPList) tooltipsObject;
			    CPList newList = new CPList();
			    for (int i = 0; i < list.Count; i++)
					{
						TooltipItem item = (TooltipItem) list[i];
						string seriesKey = item.seriesKey;
						string value = item.valueFormatted;
						newList.Add(new TooltipPopupItem(ContextId, NativeEMLocalizeUtil.Localize("Financial" + seriesKey), value));
				}

				return newList;
			}

			return null;
		}

	}
}
