/*
 * Plots one polar series from an X column and a Y column. ProcessData resolves both columns from
 * the settings fields, falls back to numeric columns when either is missing, and stores the
 * indices in fields. The tooltip code later reads those fields against WidgetWrapper.Data. A
 * tooltip shows the formatted X and Y cells of the first hovered item and is anchored at that
 * item's centre.
 */
namespace Infragistics
{
	public class PolarChartVisualization : RadialBaseVisualization
	{
		protected int XColumnIndex;
		protected int YColumnIndex;

		public PolarChartVisualization(string contextId) : base(contextId) 
		{}

		/// <summary>
		/// The adorner events are hooked up on the new chart before it is returned.
		/// </summary>
		protected override ChartBase CreateChart() {
			var chart = new PolarChart(this.ContextId);
			this.HookupAdornerEvents(chart);
			return chart;
		}

		public int GetXColIndex() { return this.XColumnIndex; }
		public int GetYColIndex() { return this.YColumnIndex; }

		protected override void ProcessData(Infragistics.ReportPlus.DataLayer.IDataTableResult data, int labelColumnIndex) {
			var categorySettings = this.Settings;
			this.XColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, categorySettings.XAxisField);
			this.YColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, categorySettings.YAxisField);
			// If either field is not found, both indices are replaced, even one that resolved. For
			// example, if X resolves to 3 and Y is missing, X becomes the first numeric column and
			// Y the next numeric one.
			if (this.XColumnIndex == -1 || this.YColumnIndex == -1) {
				XColumnIndex = DataTableResultHelper.ResolveFirstNumericColumn(data);
				YColumnIndex = DataTableResultHelper.ResolveNextNumericColumn(data, XColumnIndex + 1);
			}
			// If the fallback also fails, no series is added.
			if (this.XColumnIndex != -1 && this.YColumnIndex != -1)
			{
				var yValues = DataTableResultHelper.GetValuesForColumnAtIndex(data, YColumnIndex);
				var xValues = DataTableResultHelper.GetValuesForColumnAtIndex(data, XColumnIndex);
				// The size array is empty even though the series type is Bubble.
				double[] sizes = new double[0];
				object[] labels = DataTableResultHelper.ResolveLabels(data, labelColumnIndex);
				// The X column formats the primary axis and the Y column formats the secondary
				// axis.
				this.ApplyFormattingForColumn(DataTableResultHelper.GetColumnAtIndex(data, XColumnIndex));
				this.ApplyFormattingSecondaryAxisForColumn(DataTableResultHelper.GetColumnAtIndex(data, YColumnIndex));
				string columnLabel = DataTableResultHelper.GetLabelForColumnAtIndex(data, labelColumnIndex);
				// The brush index defaults to 0 when no offset is set.
				int baseBrushIndex = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.IsNullInt(this.Settings.BrushOffsetIndex) ? 0 : Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.UnwrapInt(this.Settings.BrushOffsetIndex);
				string key = "polar";
				int color = this.ResolveBrushForSeriesIndex(baseBrushIndex);
				((PolarChart)this.Chart).AddSeries(yValues, xValues, sizes, labels, ScatterDataItemType.Bubble, ColorUtility.ConvertToNative(color), columnLabel, key);
			}
		}

		protected override CPList ExtractToolTipInfo(object tooltipsObject)
		{
			if (tooltipsObject is CPList)
			{
				CPList list = (CPList) tooltipsObject;
			    CPList newList = new CPList();

				// An empty list also ends in null.
				if (list.Count > 0)
				{
					TooltipItem item = (TooltipItem) list[0];
					newList.Add(new TooltipPopupItem(this.ContextId, DataTableResultHelper.GetLabelForColumnAtIndex(this.WidgetWrapper.Data, XColumnIndex), DataTableResultHelper.GetCellFormattedValue(this.WidgetWrapper.Data,item.index,XColumnIndex)));
					newList.Add(new TooltipPopupItem(this.ContextId, DataTableResultHelper.GetLabelForColumnAtIndex(this.WidgetWrapper.Data, YColumnIndex), DataTableResultHelper.GetCellFormattedValue(this.WidgetWrapper.Data, item.index, YColumnIndex)));
				    return newList;
				}
			}

            return null;
		}
		
		protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y)
		{
			if (tooltipsObject is CPList)
			{
				CPList list = (CPList) tooltipsObject;

				if (list.Count > 0)
				{
					TooltipItem item = (TooltipItem) list[0];
					// The tooltip is anchored at the centre of the first item's bounds.
					return new NativePoint(item.bounds.X + (item.bounds.Width/2), item.bounds.Y + (item.bounds.Height/2));
				}
			}
			// Without a list, the raw pointer coordinates are used.
			return new NativePoint((float) x, (float) y);
		}
	}
}
