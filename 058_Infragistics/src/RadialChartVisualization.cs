/*
 * Draws each data column as an area series on a radial chart, with an optional trendline for each
 * series. ProcessColumn picks a brush by series index and lets the widget delegate override it
 * depending on how the key and the title relate. It then calls the virtual AddSeries followed by
 * SetTrendLine. Tooltips are anchored at the first item with a positive position, shifted right
 * for primary tooltips and left for secondary ones.
 */
using System;

namespace Infragistics
{
    public class RadialChartVisualization : RadialBaseVisualization
    {
        
        public RadialChartVisualization(string contextId) : base(contextId)
        {
            
        }

        protected override ChartBase CreateChart() {
			var chart = new RadialChart(this.ContextId);
			this.HookupAdornerEvents(chart);
			return chart;
		}

		/// <summary>
		/// Trendlines are removed only after the base settings have been applied, and only when the
		/// trendline type is None.
		/// </summary>
		public override void ApplyChartSettings(Infragistics.ReportPlus.DashboardModel.ChartVisualizationSettings settings) {
            base.ApplyChartSettings(settings);
			if (this.Settings.TrendlineType == Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.None) {
				((RadialChart)this.Chart).RemoveAllTrendlines();
			}
		}
		
        protected override void ProcessColumn(double[] data, object[] labels, string key, string title, int index) {
		    int color = this.ResolveBrushForSeriesIndex(index);
			System.Windows.Media.Color nativeColor = NativeColorUtility.ConvertIntToNativeColor(color);
			var widget = this.WidgetWrapper.Widget;
			// A key containing a newline is treated as group and name, but only when it splits
			// into exactly two parts. The name is then replaced by the last segment of the title
			// split on the grouping separator. For example, with separator S, the key A newline B
			// and the title X S Y look up the colour for name Y in group A.
			if (NativeStringUtility.Contains(key, "\n")) {
			    var split = NativeStringUtility.Split(key, "\n");
			    var splitTitle = NativeStringUtility.Split(title,this.WidgetWrapper.WidgetDelegate.CategoryGroupingSeparator);
				if (split.Length == 2) {
				    split[1] = splitTitle[splitTitle.Length-1];
					var groupName = split[0];
					var name = split[1];
					color = NativeColorUtility.ConvertNativeColorToInt(this.WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, nativeColor, name, groupName));
				}
			} else if (key.Equals(title)) {
				color = NativeColorUtility.ConvertNativeColorToInt(this.WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, nativeColor, key, title));
			} else if (title.Length < key.Length) {
				//we probably have a stacked widget where the title has k=v listed in it.
				color = NativeColorUtility.ConvertNativeColorToInt(this.WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, nativeColor, title, null));
			}
			
			this.AddSeries(data, labels, key, title, color);
			this.SetTrendLine(key, color);
		}
		
		/// <summary>
		/// After the base call, a trendline is added only when the type is not None. Its colour is
		/// the series brush darkened by 0.20.
		/// </summary>
		protected override void SetTrendLine(string seriesKey, int brush) {
		    base.SetTrendLine(seriesKey, brush);
			var trendlineType = this.Settings.TrendlineType;
			if (trendlineType != Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.None) {
				brush = ColorUtility.DarkenColor(brush, 0.20);
				((RadialChart)this.Chart).AddTrendline(seriesKey, VisualizationHelper.ResolveTrendlineType( trendlineType),
												 ColorUtility.ConvertToNative(brush));
			}
		}

		/// <summary>
		/// The same colour is passed for both colour arguments of the area series.
		/// </summary>
		protected virtual void AddSeries(double[] data, object[] labels, string key, string title, int color) {
		    ((RadialChart)this.Chart).AddSeries(data, labels, CategoryDataItemType.Area, ColorUtility.ConvertToNative(color), ColorUtility.ConvertToNative(color), title, key);
		}

		protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y)
		{
			return this.GetOriginPoint(tooltipsObject, x, y, false);
		}

		protected override NativePoint GetSecondaryTooltipOriginPoint(object tooltipsObject, double x, double y)
		{
			return this.GetOriginPoint(tooltipsObject, x, y, true);
		}
		
		/// <summary>
		/// Takes the first item whose X or Y is positive. If no item has one, it uses the last
		/// item's position, or 0,0 for an empty list. The X value is then moved by the
		/// density-adjusted tooltip offset, subtracted for secondary tooltips and added for primary
		/// ones, while Y is left unchanged.
		/// </summary>
		private NativePoint GetOriginPoint(object tooltipsObject, double x, double y, bool isSecondary) {
			if (tooltipsObject is CPList) {
				CPList list = (CPList)tooltipsObject;
				float valueX = 0;
				float valueY = 0;
				for (int i = 0; i < list.Count; i++) {
					var item = (TooltipItem)list[i];
					valueX = item.bounds.X;
					valueY = item.bounds.Y;
					if (valueY > 0 || valueX > 0) {
						break;
					}
				}

				var offset = NativeUIUtility.Utility().Densify(BaseVisualization.TOOLTIP_OFFSET);
				return new NativePoint(isSecondary ? valueX - (float)offset : valueX+(float)offset, valueY);
			}

			// Without a list, the raw pointer coordinates are returned unchanged.
			return new NativePoint((float) x, (float) y);
		}
    }
}
