/*
 * Serves as the shared base for chart widgets: the subclass supplies the chart through
 * CreateChart, and this class sizes, themes and configures it and feeds it data. On reload,
 * ReloadData resolves the label column and hands off to ProcessData. ProcessData scans the numeric
 * columns and passes each one to virtual per-series hooks, which do nothing here. A click or hover
 * hit-tests the chart and filters the items, then turns them into tooltip popups, crosshairs and
 * row highlighting. The tooltip anchor is chosen according to the widget's chart type.
 * LabelColumnIndex, ValueColumnIndex, BrushOffsetIndex and SeriesTrendlineDictionary are state
 * shared between loading, settings and tooltip code.
 */
namespace Infragistics
{
	using System.Windows.Controls;
	using System;
	using System.Windows;
	using System.Windows.Shapes;
	using Infragistics.ReportPlus.DataLayer;
	using Infragistics.ReportPlus.DashboardModel;

	/// <summary>
	/// Subclasses must implement CreateChart and override the empty ProcessColumn,
	/// ProcessForecastColumn, ProcessOutliersColumn, ProcessRangeColumn and SetAxisLabels hooks to
	/// actually draw series.
	/// </summary>
	public abstract class ChartBaseVisualization : BaseVisualization
	{
		/// <summary>
		/// Created once in the constructor. Methods below cast it to SnapshotView,
		/// AnimatedSnapshotView, ScrollableSnapshotView and NativePanel, so the chart a subclass
		/// creates must support all of these or those explicit casts throw InvalidCastException.
		/// </summary>
		protected ChartBase Chart;
		/// <summary>
		/// Taken from the settings in ApplyChartSettings, with 0 when the setting is null. It
		/// shifts which theme brush each series index gets in ResolveBrushForSeriesIndex.
		/// </summary>
		protected int BrushOffsetIndex;
		/// <summary>
		/// Written by ReloadData and GetTooltipTitle. A value of -1 means no label column was
		/// resolved, which makes ReloadData show the no-data state.
		/// </summary>
		protected int LabelColumnIndex;
		/// <summary>
		/// Rebuilt on every ProcessData run. It holds the indexes of the scanned numeric non-label
		/// columns in table order, including forecast, outlier and empty columns. It stays null
		/// until the first ProcessData.
		/// </summary>
		protected int[] ValueColumnIndex;
		/// <summary>
		/// Maps a series key to a brush. SetTrendLine stores entries here, and ApplyChartSettings
		/// replays each one so overrides can redraw trendlines after a settings change.
		/// </summary>
		protected CPDictionary SeriesTrendlineDictionary;
		protected abstract ChartBase CreateChart();

		/// <summary>
		/// CreateChart is a virtual call made while the base constructor runs, so a subclass
		/// override executes before that subclass's own constructor body and field initializers.
		/// </summary>
		public ChartBaseVisualization(string contextId) : base(contextId)
		{
			this.Chart = this.CreateChart();
			this.AddSubview(this.Chart);
			this.SeriesTrendlineDictionary = new CPDictionary();

			((SnapshotView)this.Chart).AddViewClicked(delegate(double x, double y)
			{
				// The click pipeline runs in this order: hit-test, drop null-valued items, show
				// adorners in click mode, then report the clicked row.
				object tooltipsObject = this.GetTooltipItemsAtPoint(x, y);
				
				// Filtering must come before GetRowIndex, because the reported row is taken from
				// the first item that survives.
				this.RemoveNullTooltipObjects(tooltipsObject);
				
				this.CreateAndDisplayAdorners(tooltipsObject, x, y, true);

				if (this.WidgetClickedBlock != null)
				{
					// This is -1 when no items remain after filtering.
					int rowIndex = this.GetRowIndex(tooltipsObject);
					// The label column is resolved afresh from current data here rather than read
					// from the cached LabelColumnIndex.
					int labelColumnIndex = this.GetLabelColumnIndex();
					this.WidgetClicked(rowIndex, labelColumnIndex);
				}
				
			});
		}

		public ChartBase GetChart()
		{
			return this.Chart;
		}

		public int GetLabelColIndex()
		{
			return this.LabelColumnIndex;
		}

		/// <summary>
		/// Throws when index is at or beyond the number of value columns found by the last
		/// ProcessData.
		/// </summary>
		public int GetValueColIndex(int index)
		{
			return this.ValueColumnIndex[index];
		}
		
		protected override int GetLabelColumnIndex()
		{
			return DataTableResultHelper.ResolveLabelColumnIndex(this.WidgetWrapper.Data, this.Settings.LabelField);
		}

		/// <summary>
		/// The column for each item is looked up by seriesKey, falling back to title. Items whose
		/// column cannot be resolved are kept. An item is removed when its cell at item.index is
		/// null or its column is an outliers column. For example, [A=5, B=null] sets the multi-item
		/// flag to true and leaves [A].
		/// </summary>
		protected override void RemoveNullTooltipObjects(Object tooltipsObject)
		{
			// Remove any null TooltipItems
			if (tooltipsObject is CPList)
			{	
				CPList tooltips = (CPList)tooltipsObject;				
				// The flag is computed from the count before removal, so spacers and items removed
				// below still count toward it.
				this._hasMutliTooltipItems = tooltips.Count > 1;
	
				if (tooltips.Count > 0)
				{
					if (this.WidgetWrapper.Data != null)
					{
						// Iterating from the end lets RemoveAt drop entries without shifting items
						// that have not been visited yet.
						for (int i = tooltips.Count - 1; i >= 0; i--)
						{
							TooltipItem item = (TooltipItem)tooltips[i];
							int colIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(this.WidgetWrapper.Data, item.seriesKey);
							if (colIndex == -1)
							{
								colIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(this.WidgetWrapper.Data, item.title);
							}
							if (colIndex != -1)
							{
								if (DataTableResultHelper.GetCellValue(this.WidgetWrapper.Data, item.index, colIndex) == null || DataTableResultHelper.IsOutliersColumn(this.WidgetWrapper.Data, colIndex))
								{
									tooltips.RemoveAt(i);
								}
							}
						}
	                }
				}
			}
	    }
		
		/// <summary>
		/// Converts hit items, in order, into popup rows. Spacers become spacer rows. Other items
		/// get a column label and a value formatted with the column's number spec. Returns null
		/// when the input is not a list or is empty.
		/// </summary>
		protected override CPList ExtractToolTipInfo(Object tooltipsObject)
		{
			if (tooltipsObject is CPList)
			{
	            CPList listToProcess = (CPList)tooltipsObject;
	            if (listToProcess.Count > 0)
				{					
					CPList tooltipList = new CPList();
					for (int i = 0; i < listToProcess.Count; ++i)
					{
						TooltipItem tooltipItem = (TooltipItem)listToProcess[i];
						if (tooltipItem.isSpacer == true)
						{
							tooltipList.Add(new CPPopupListItemSpacer(this.ContextId));
						}
						else
						{
							// The key starts as seriesKey and switches to title only when the
							// title fallback is used for the column lookup. It serves as the label
							// fallback and as the link title.
							string key = tooltipItem.seriesKey;
							int colIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(this.WidgetWrapper.Data, tooltipItem.seriesKey);
							if (colIndex == -1)
							{
								colIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(this.WidgetWrapper.Data, tooltipItem.title);
								key = tooltipItem.title;
							}
							// The label falls back to the key both when no column resolves and
							// when the resolved column has a null Label.
							String label = colIndex >= 0 ? this.WidgetWrapper.Data.Table.GetColumn(colIndex).Label : key;
							if (label == null) label = key;
							NumberFormattingSpec spec = colIndex >= 0 ? DataTableResultHelper.ResolveNumberSpec(this.WidgetWrapper.Data.Table.GetColumn(colIndex)) : null;	
							// The value is an empty string when no column resolves, since there is
							// no cell to format.
							String value = colIndex >= 0 ? BaseVisualization.GetFormattedNumberValue(DataTableResultHelper.GetCellValue(WidgetWrapper.Data, tooltipItem.index, colIndex), spec) : "";
							int brush = tooltipItem.color;
							if (this.CategoryAction != null)
							{
								// The row index and key travel to the callback through the action
								// argument it receives as a DashboardLinkData.
								DashboardLinkData actionData = new DashboardLinkData(tooltipItem.index, key);
								CancellableObjectBlock cancalableBlock = (action) =>
								{
									DashboardLinkData dlData = (DashboardLinkData)action;
									this.LinkDashboard(this.CategoryAction, this.WidgetWrapper.Widget.ActionsModel.Trigger, this.WidgetWrapper.Data, this.WidgetWrapper.Widget.VisualizationDataSpec, dlData.Index, dlData.Title);
									return true;
								};
								// The callback returns true after linking, and the icon shape
								// comes from the item's series type.
								tooltipList.Add(new TooltipPopupItem(this.ContextId, label, value, (int)brush, actionData, cancalableBlock, ChartsUtility.GetIconShape(tooltipItem.seriesType)));
							}
							else
							{
								tooltipList.Add(new TooltipPopupItem(this.ContextId, label, value, (int)brush, null, null, ChartsUtility.GetIconShape(tooltipItem.seriesType)));
							}
						}
					}					
					return tooltipList;
	            }
	        }

			return null;
		}

		/// <summary>
		/// Picks the tooltip anchor by widget type. Column charts use the nearest item along x and
		/// bar charts the nearest along y. Stacked bar uses the item with the greatest X, stacked
		/// column the item with the smallest Y, and every other type the nearest by squared
		/// distance. A non-list or empty input returns the touch point unchanged.
		/// </summary>
		protected override NativePoint GetTooltipOriginPoint(Object tooltipsObject, double x, double y)
		{
			if (tooltipsObject is CPList)
			{
	            CPList tooltips = (CPList)tooltipsObject;
				CPList tooltipList = new CPList();				
	            if (tooltips.Count > 0)
				{
					if (this.WidgetWrapper.WidgetType == VisualizationType.ColumnChart)
					{
						return this.GetNearestXPoint(tooltips, x);
					}
					else if (this.WidgetWrapper.WidgetType == VisualizationType.BarChart)
					{
						return this.GetNearestYPoint(tooltips, y);
					}
					else if (this.WidgetWrapper.WidgetType == VisualizationType.StackedBarChart)
					{
						return this.GetLargestXPoint(tooltips);
					}
					else if (this.WidgetWrapper.WidgetType == VisualizationType.StackedColumnChart)
					{
						return this.GetLargestYPoint(tooltips);
					}
					else
					{
						return this.GetNearestPoint(tooltips, x, y);
					}
				}
			}

			return new NativePoint((float)x, (float)y);
		}

		/// <summary>
		/// Spans the bounds of all non-spacer items horizontally and returns the right or left
		/// edge, with y at the chart canvas's vertical center.
		/// </summary>
		private NativePoint GetVerticallyPinnedTooltipPoint(CPList tooltips, bool onRight)
		{
			float minX = -1;
			float maxX = -1;
			for (int i = 0; i < tooltips.Count; ++i)
			{
				TooltipItem tooltip = ((TooltipItem)tooltips[i]);
				if (tooltip.isSpacer == true)
				{
					continue;
				}

				// The value -1 marks that no bound has been taken yet.
				if (minX == -1)
				{
					minX = tooltip.bounds.X;
					maxX = tooltip.bounds.X + tooltip.bounds.Width;
				}
				else
				{
					minX = (float)Math.Min(minX, tooltip.bounds.X);
					maxX = (float)Math.Max(maxX, tooltip.bounds.X + tooltip.bounds.Width);
				}
			}
			
			return new NativePoint((float)(onRight ? maxX : minX), this.Chart.CanvasCenterY);
		}
		
		/// <summary>
		/// The first non-spacer item is always taken. A later item replaces it only when x is right
		/// of that item's left edge by less than the stored distance. Example: with x=100 and items
		/// at X=40 then X=90, the distances are 60 and then 10, so the second wins and the anchor
		/// is its top center. When every item is a spacer, the result is (x, 0).
		/// </summary>
		private NativePoint GetNearestXPoint(CPList tooltips, double x)
		{
			double closestDistance = -1;
			NativePoint closestPoint = new NativePoint((float)x, 0);
			
			for (int i = 0; i < tooltips.Count; ++i)
			{
				TooltipItem tooltip = ((TooltipItem)tooltips[i]);
				if (tooltip.isSpacer == true)
				{
					continue;
				}

				double distanceX = x - tooltip.bounds.X;
				if (closestDistance == -1 || (distanceX > 0 && distanceX < closestDistance))
				{
					// The stored distance is an absolute value, so a first item lying right of x
					// records a positive distance even though its signed distance was negative.
					closestDistance = Math.Abs(distanceX);
					closestPoint = new NativePoint(tooltip.bounds.X + tooltip.bounds.Width / 2, tooltip.bounds.Y);
				}
			}
			
			return closestPoint;
		}
		
		/// <summary>
		/// Mirrors GetNearestXPoint along y, anchoring at the chosen bar's right edge and vertical
		/// middle. When every item is a spacer, the result is (0, y).
		/// </summary>
		private NativePoint GetNearestYPoint(CPList tooltips, double y)
		{
			double closestDistance = -1;
			NativePoint closestPoint = new NativePoint(0, (float)y);
			
			for (int i = 0; i < tooltips.Count; ++i)
			{
				TooltipItem tooltip = ((TooltipItem)tooltips[i]);
				if (tooltip.isSpacer == true)
				{
					continue;
				}

				double distanceY = y - tooltip.bounds.Y;
				if (closestDistance == -1 || (distanceY > 0 && distanceY < closestDistance))
				{
					closestDistance = Math.Abs(distanceY);
					closestPoint = new NativePoint(tooltip.bounds.X + tooltip.bounds.Width, tooltip.bounds.Y + tooltip.bounds.Height / 2);
				}
			}
			
			return closestPoint;
		}
		
		/// <summary>
		/// Distance is measured to each item's top-left bounds corner, and the anchor is that
		/// item's top center. Squared distance orders items the same as true distance. An item
		/// whose distance is exactly 0 after the first cannot replace the current choice.
		/// </summary>
		private NativePoint GetNearestPoint(CPList tooltips, double x, double y)
		{
			double closestDistance = -1;
			NativePoint closestPoint = new NativePoint((float)x, (float)y);
			
			for (int i = 0; i < tooltips.Count; ++i)
			{
				TooltipItem tooltip = ((TooltipItem)tooltips[i]);
				if (tooltip.isSpacer == true)
				{
					continue;
				}

				double distance = this.CalculateDistanceBetweenPoints(x, y, tooltip.bounds.X, tooltip.bounds.Y);
				if (closestDistance == -1 || (distance > 0 && distance < closestDistance))
				{
					closestDistance = Math.Abs(distance);
					closestPoint = new NativePoint(tooltip.bounds.X + tooltip.bounds.Width / 2, tooltip.bounds.Y);
				}
			}
			
			return closestPoint;
		}
		
		/// <summary>
		/// Chooses the item with the greatest bounds.X and anchors at its right edge and vertical
		/// middle. Returns (0, 0) when every item is a spacer.
		/// </summary>
		private NativePoint GetLargestXPoint(CPList tooltips)
		{
			NativePoint biggestPoint = new NativePoint(0,0);
			double largestX = -1;
			
			for (int i = 0; i < tooltips.Count; ++i)
			{
				TooltipItem tooltip = ((TooltipItem)tooltips[i]);
				if (tooltip.isSpacer == true)
				{
					continue;
				}

				if (tooltip.bounds.X > largestX || largestX == -1)
				{
					largestX = tooltip.bounds.X;
					biggestPoint = new NativePoint(tooltip.bounds.X + tooltip.bounds.Width, tooltip.bounds.Y + tooltip.bounds.Height / 2);
				}
			}
			
			return biggestPoint;
		}
		
		/// <summary>
		/// Chooses the item with the smallest bounds.Y and anchors at its top center. Returns (0,
		/// 0) when every item is a spacer.
		/// </summary>
		private NativePoint GetLargestYPoint(CPList tooltips)
		{
			NativePoint biggestPoint = new NativePoint(0, 0);
			double largestY = -1;
			
			for (int i = 0; i < tooltips.Count; ++i)
			{
				TooltipItem tooltip = ((TooltipItem)tooltips[i]);
				if (tooltip.isSpacer == true)
				{
					continue;
				}

				if (tooltip.bounds.Y < largestY || largestY == -1)
				{
					largestY = tooltip.bounds.Y;
					biggestPoint = new NativePoint(tooltip.bounds.X + tooltip.bounds.Width / 2, tooltip.bounds.Y);
				}
			}
			
			return biggestPoint;
		}

		/// <summary>
		/// Returns the squared Euclidean distance without a square root. Points 3 apart in x and 4
		/// in y give 25, not 5.
		/// </summary>
		private double CalculateDistanceBetweenPoints(double x1, double y1, double x2, double y2)
		{
			return Math.Pow((x1 - x2), 2) + Math.Pow((y1 - y2), 2);
		}

		protected override CPList GetTooltipItemsAtPoint(double x, double y)
		{
			return ((SnapshotView)this.Chart).GetItemsAtPoint((float)x, (float)y);
		}

		/// <summary>
		/// The title is the formatted label-column cell of the first item's row. As a side effect
		/// it refreshes LabelColumnIndex. The title is empty when there are no items or the first
		/// item is a spacer.
		/// </summary>
		protected override String GetTooltipTitle(Object tooltipsObject)
		{
			if (tooltipsObject is CPList)
			{
				CPList tooltips = (CPList)tooltipsObject;
				if (tooltips.Count > 0)
				{
					TooltipItem first = (TooltipItem)tooltips[0];
					if (first.isSpacer == true)
					{
						return "";
					}
					this.LabelColumnIndex = DataTableResultHelper.ResolveLabelColumnIndex(this.WidgetWrapper.Data, this.Settings.LabelField);
					return DataTableResultHelper.GetCellFormattedValue(this.WidgetWrapper.Data, first.index, this.LabelColumnIndex);
				}
			}
			return "";
		}

		/// <summary>
		/// Returns the row of the first item, or -1 for a non-list or empty list.
		/// </summary>
		protected override int GetRowIndex(Object tooltipsObject)
		{
			if (tooltipsObject is CPList)
			{
				CPList tooltips = (CPList)tooltipsObject;
				if (tooltips.Count > 0)
				{
					return ((TooltipItem)tooltips[0]).index;
				}
			}
			return -1;
		}

		/// <summary>
		/// The chart is laid out to fill the whole visualization from its origin.
		/// </summary>
		override public void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			this.MeasureView(this.Chart, 0, 0, w, h);
		}

		/// <summary>
		/// Returns the widget's settings only when they are ChartVisualizationSettings. Otherwise
		/// it returns a new default instance on each access, so changes made to that fallback are
		/// not kept.
		/// </summary>
		public ChartVisualizationSettings Settings
		{
			get
			{
				if (this.WidgetWrapper.Widget.VisualizationSettings is ChartVisualizationSettings)
				{
					return (ChartVisualizationSettings)this.WidgetWrapper.Widget.VisualizationSettings;
				}
				return new ChartVisualizationSettings();
			}
		}
		
		/// <summary>
		/// Removes every series and label, then updates the chart so it is empty until the next
		/// ProcessData.
		/// </summary>
		override public void ResetVisualization(bool hard)
		{
			this.Chart.RemoveAllSeries();
			this.Chart.ClearLabels();
			((SnapshotView)this.Chart).Update(false);
		}
		
		/// <summary>
		/// Tooltips and crosshairs are enabled only when a widget delegate exists and reports them
		/// enabled. CanShowTooltips reads the resulting DisplayTooltips.
		/// </summary>
		override public void ApplyTheme()
		{
			base.ApplyTheme();
			((SnapshotView)this.Chart).FontColor = Theme.ResolveNativeColor(ColorUtility.TransitionAlpha(Theme.ForegroundColor, DashboardTheme.OPACITY_80));
			this.Chart.MarkerStrokeColor = Theme.ResolveNativeColor(this.Theme.WidgetBackgroundColor);
			this.Chart.PrimaryAxisLineColor = Theme.ResolveNativeColor(ColorUtility.TransitionAlpha(Theme.ForegroundColor, DashboardTheme.OPACITY_60));
			((SnapshotView)this.Chart).LabelMaxFontSize = (float)this.CurrentTheme.FontSizeSecondary;
			((SnapshotView)this.Chart).LabelMinFontSize = (float)this.CurrentTheme.FontSizeTiny;
			this.Chart.LegendFontSize = (float)this.CurrentTheme.FontSizeSecondary;
			this.Chart.MajorAxisLineThickness = 0;
			this.Chart.CrosshairsAnnotationBackColor = ColorUtility.TransitionAlpha(Theme.ForegroundColor, 1);
			this.Chart.CrosshairsAnnotationForeColor = ColorUtility.TransitionAlpha(Theme.WidgetBackgroundColor, 1);
			
			// A null WidgetWrapper or delegate turns hover tooltips off and collapses the
			// crosshairs.
			WidgetDelegate wd = this.WidgetWrapper == null ? null : this.WidgetWrapper.WidgetDelegate;
			this.Chart.DisplayTooltips = wd != null && wd.HoverTooltipsEnabled();
			
			this.Chart.CrosshairsVisibility = (wd != null && wd.CrosshairsEnabled()) ? CrosshairsVisibility.Visible : CrosshairsVisibility.Collapsed;
		}
		
		override public void ApplySettings()
		{
			base.ApplySettings();
			this.ApplyChartSettings(this.Settings);
		}
		
		/// <summary>
		/// Reapplies all settings inside an animation block, so the chart animates to the new
		/// configuration over VisualizationAnimationDuration.
		/// </summary>
		override public void RefreshSettings()
		{
			AnimatedSnapshotView animatedView = (AnimatedSnapshotView)this.Chart;
			animatedView.Animate(()=>
				{
					this.ApplySettings();
				}, 
				this.VisualizationAnimationDuration);
		}

		/// <summary>
		/// Puts the legend at the bottom or hides it, resolves the brush offset, and then calls
		/// SetTrendLine again for each recorded series key with its stored brush.
		/// </summary>
		virtual public void ApplyChartSettings(ChartVisualizationSettings settings)
		{
			this.Chart.LegendLocation = settings.ShowLegends ? LegendLocation.Bottom : LegendLocation.None;
			this.BrushOffsetIndex = NativeDataLayerUtility.IsNullInt(settings.BrushOffsetIndex) ? 0 : NativeDataLayerUtility.UnwrapInt(settings.BrushOffsetIndex);
			
			if (SeriesTrendlineDictionary != null)
			{
				CPList keys = NativeDictionaryUtility.GetKeys(SeriesTrendlineDictionary);
				for (int i = 0; i < keys.Count; i++)
				{
					string key = (string)keys[i];
					this.SetTrendLine(key, (int)SeriesTrendlineDictionary[key]);
				}
			}
		}

		/// <summary>
		/// The chart panel is hidden whenever there is no data and shown otherwise.
		/// </summary>
		override protected void ToggleNoData(bool hasData)
		{
			base.ToggleNoData(hasData);
			((NativePanel)this.Chart).IsHidden = !hasData;
		}

		/// <summary>
		/// Highlighting is reset first. With data and a resolvable label column, an already-loaded
		/// widget processes the data and updates at once. A first load processes the data inside an
		/// animation and is the only path that calls SetAxisLabels. Without data or without a label
		/// column, the no-data state is shown.
		/// </summary>
		override protected void ReloadData()
		{
			base.ReloadData();
			this.Chart.ResetHighlighting();

			IDataTableResult data = this.WidgetWrapper.Data;
			if (this.HasData())
			{
				this.LabelColumnIndex = DataTableResultHelper.ResolveLabelColumnIndex(data, this.Settings.LabelField);
				if (this.LabelColumnIndex != -1)
				{
					if (this.WidgetWrapper.AlreadyLoaded)
					{
						this.ProcessData(data, this.LabelColumnIndex);
						((SnapshotView)this.Chart).Update(false);
					}
					else
					{
						AnimatedSnapshotView animatedView = (AnimatedSnapshotView)this.Chart;
						animatedView.Animate(()=>
							{
								this.ProcessData(data, this.LabelColumnIndex);
								this.SetAxisLabels();
							}, 
							this.VisualizationAnimationDuration);
					}
				}
				else
				{
					this.ToggleNoData(false);
				}
			}
			else
			{
				this.ToggleNoData(false);
			}
		}

		/// <summary>
		/// Scans the first min(columnCount - grandTotalColumns, MaxNumberOfSeries) columns. For
		/// example, 8 columns with 1 grand-total column and a maximum of 5 scan indexes 0 to 4.
		/// Each numeric column other than the label column is recorded in ValueColumnIndex. Only
		/// columns with values yield series.
		/// </summary>
		virtual protected void ProcessData(IDataTableResult data, int labelColumnIndex)
		{
			ChartVisualizationSettings settings = this.Settings;
			Object[] labels = DataTableResultHelper.ResolveLabels(data, labelColumnIndex);
				
			int numberOfSeriesProcessed = 0;
			ValueColumnIndex = new int[0];
			
			int numberOfColsToProcess = Math.Min(data.Table.ColumnCount - DataTableResultHelper.GetGrandTotalsColumnCount(data), MaxNumberOfSeries);
			
			CPList forecastData = new CPList();

			for (int colIndex = 0; colIndex < numberOfColsToProcess; ++colIndex)
			{
				TableColumn column = data.Table.GetColumn(colIndex);
				// Don't need to process the data column as it is processed as the label data
				DataColumn dataColumn = data.Table.GetDataColumn(colIndex);
				if (dataColumn.type == DashboardDataType.Number && colIndex != labelColumnIndex)
				{
					ValueColumnIndex = ArrayUtility.AddToArray(colIndex, ValueColumnIndex);
					double[] valueData = DataTableResultHelper.ResolveValues(data, colIndex);
					if (valueData.Length > 0)
					{
						// Newlines in the column label are replaced with the delegate's category
						// grouping separator to form the series title.
						String title = NativeStringUtility.Replace(dataColumn.label, "\n", this.WidgetWrapper.WidgetDelegate.CategoryGroupingSeparator);
						if (DataTableResultHelper.IsForecastColumn(column))
						{
							// A forecast column is deferred and attached to the previous regular
							// series. For example, after regular series A (index 0, count now 1),
							// the forecast uses source index max(0, 0) = 0, which is A.
							VisualizationHelper.ProcessForecastColumn(data, forecastData, column, labels, valueData, title, Math.Max(0, numberOfSeriesProcessed - 1));
						}
						else if (column.HasFeature("FeatureOutliers"))
						{
							// Outlier series receive the current count as their index but do not
							// advance it, so the next regular series shares that index.
							this.ProcessOutliersColumn(valueData, labels, DataTableResultHelper.GetNameForColumnAtIndex(data, colIndex), title, numberOfSeriesProcessed);
						}
						else
						{
							this.ProcessColumn(valueData, labels, DataTableResultHelper.GetNameForColumnAtIndex(data, colIndex), title, numberOfSeriesProcessed);
							if (numberOfSeriesProcessed == 0)
							{
								// Only the first regular series sets the primary axis number
								// format.
								this.ApplyFormattingForColumn(data.Table.Columns[colIndex]);
							}
							++numberOfSeriesProcessed;
						}
					}
				}
			}

			// Forecast series are added after all regular series, so their source indexes already
			// refer to existing series.
			if (forecastData.Count > 0)
			{
				this.ProcessForecastData(forecastData);
			}
		}

		/// <summary>
		/// For each collected forecast, converts the values for the widget type and adds the
		/// forecast series. It adds a range band when both upper and lower arrays exist.
		/// </summary>
		virtual protected void ProcessForecastData(CPList data)
		{
			for (int i = 0, n = data.Count; i < n; ++i)
			{
				ForecastSeriesData item = (ForecastSeriesData)data[i];
				
				// Forecast
				String seriesNameSuffix = data.Count > 1 ? " " + item.srcColumn.Name : "";
                double[] processedForecastResults = VisualizationHelper.ProcessForecastDataForVisualization(item.forecast, this.WidgetWrapper.WidgetType);
                
                this.ProcessForecastColumn(processedForecastResults, item.labels, item.forecastColumn.Name, item.forecastColumnTitle, item.srcSeriesIndex);

				// Range
				if (item.upper != null && item.lower != null)
				{
					this.ProcessRangeColumn(item.lower, item.upper, item.labels, "range" + seriesNameSuffix, "Range", item.srcSeriesIndex);
	            }
			}
		}

		/// <summary>
		/// The base version does nothing. A subclass adds a series for the values, with index
		/// serving as the series position used for brushes and forecast linking.
		/// </summary>
		virtual protected void ProcessColumn(double[] data, Object[] labels, String key, String title, int index)
		{
		}
		
		virtual protected void ProcessForecastColumn(double[] data, Object[] labels, String key, String title, int index)
		{
		}

		virtual protected void ProcessOutliersColumn(double[] data, Object[] labels, String key, String title, int index)
		{
		}
		
		virtual protected void ProcessRangeColumn(double[] lowerData, double[] upperData, Object[] labels, String key, String title, int srcSeriesIndex)
		{
		}

		/// <summary>
		/// Records the brush so ApplyChartSettings can replay the trendline. Overrides that draw
		/// should keep this recording.
		/// </summary>
		virtual protected void SetTrendLine(String seriesKey, int brush)
		{
			this.SeriesTrendlineDictionary[seriesKey] = brush;
		}
		
		/// <summary>
		/// Copies the column's number spec into the primary axis format. Parentheses negatives map
		/// to parentheses and all others to minus, and a null currency symbol becomes "$".
		/// </summary>
		virtual protected void ApplyFormattingForColumn(TableColumn col)
		{
			NumberFormattingSpec spec = DataTableResultHelper.ResolveNumberSpec(col);		
			this.Chart.PrimaryAxisValueFormatFractionDigits = spec.DecimalDigits;
			this.Chart.PrimaryAxisValueFormatNegativeMode = spec.NegativeFormat == DashboardNegativeFormatType.Parentheses ? FormatSettingsNegativeNumberMode.Parentheses : FormatSettingsNegativeNumberMode.Minus;
			this.Chart.PrimaryAxisValueFormatType = VisualizationHelper.ResolveFormattingType(spec.FormatType);
			this.Chart.PrimaryAxisValueFormatMKFormatting = spec.MKFormat;
			this.Chart.PrimaryAxisValueFormatCurrencySymbol = spec.CurrencySymbol == null ? "$" : spec.CurrencySymbol;
			this.Chart.PrimaryAxisValueFormatShowGroupingSeparator = spec.ShowGroupingSeparator;
			this.Chart.PrimaryAxisValueFormatLocale = spec.Locale;
		}

		/// <summary>
		/// Applies only when the chart implements ISecondaryAxisFormatting; otherwise it does
		/// nothing. It also switches the secondary axis to its own format.
		/// </summary>
		virtual protected void ApplyFormattingSecondaryAxisForColumn(TableColumn col)
		{
			if (this.Chart is ISecondaryAxisFormatting)
			{
				ISecondaryAxisFormatting chart = (ISecondaryAxisFormatting)this.Chart;
				NumberFormattingSpec spec = DataTableResultHelper.ResolveNumberSpec(col);
				chart.UseSecondaryFormatForSecondaryAxis = true;
				chart.SecondaryAxisValueFormatFractionDigits = spec.DecimalDigits;
				chart.SecondaryAxisValueFormatNegativeMode = spec.NegativeFormat == DashboardNegativeFormatType.Parentheses ? FormatSettingsNegativeNumberMode.Parentheses : FormatSettingsNegativeNumberMode.Minus;
				chart.SecondaryAxisValueFormatType = VisualizationHelper.ResolveFormattingType(spec.FormatType);
				chart.SecondaryAxisValueFormatMKFormatting = spec.MKFormat;
				chart.SecondaryAxisValueFormatCurrencySymbol = spec.CurrencySymbol == null ? "$" : spec.CurrencySymbol;
				chart.SecondaryAxisValueFormatShowGroupingSeparator = spec.ShowGroupingSeparator;
				chart.SecondaryAxisValueFormatLocale = spec.Locale;
			}
		}

		/// <summary>
		/// The brush depends on the theme, the settings offset and the series index.
		/// </summary>
		virtual protected int ResolveBrushForSeriesIndex(int index)
		{
			return VisualizationHelper.ResolveBrushForIndex(this.Theme, this.BrushOffsetIndex, index);
		}
		
		/// <summary>
		/// Empty hook, called only after data processing on an animated first load.
		/// </summary>
		virtual protected void SetAxisLabels()
		{
		}

		/// <summary>
		/// Appends a bold row with the grand-total label and the hovered row's formatted total.
		/// This happens only when the setting is on, there is exactly one grand-total column, and a
		/// row index resolves.
		/// </summary>
		protected void AddTotalToTooltips(Object tooltipsObject, CPList items)
		{
			IDataTableResult tableResult = this.WidgetWrapper.Data;
			if (this.Settings.ShowTotalsInTooltip && DataTableResultHelper.GetGrandTotalsColumnCount(tableResult) == 1)
			{
				int rowIndex = this.GetRowIndex(tooltipsObject);
				if (rowIndex < 0) return;
				
				int totalColumnIndex = DataTableResultHelper.ResolveTotalColumnIndex(tableResult);
				TooltipPopupItem tip = new TooltipPopupItem(this.ContextId, DataTableResultHelper.GetLabelForColumnAtIndex(tableResult, totalColumnIndex), DataTableResultHelper.GetCellFormattedValue(tableResult, rowIndex, totalColumnIndex), null, null);
				tip.UseBoldFont = true;
				items.Add(tip);
			}
		}
		
		/// <summary>
		/// Scrolling is allowed only while maximized or in the editor view.
		/// </summary>
		override public void StateChanged()
		{
			base.StateChanged();
			((ScrollableSnapshotView)this.Chart).SetAllowScrolling(this.IsMaximized || this.IsInEditorView);
		}

		/// <summary>
		/// Keeps non-spacer items of the listed series types, stores each one's squared distance
		/// from the touch point, and keys them by seriesKey for the crosshairs. It redraws only
		/// when the anchor, the highlighted row or the click mode changed.
		/// </summary>
		override protected void InvalidateAdornments(Object items, double x, double y, bool isClick)
		{
			if (items != null)
			{
				CPList mapped = (CPList)items;
				
				CPList _items = new CPList();
				int dataIndex = -1;
				int seriesIndex = -1;
				CPDictionary crosshairsPoints = new CPDictionary();
				if (mapped.Count > 0)
				{
					for (int idx = 0; idx < mapped.Count; idx++)
					{
						TooltipItem item = (TooltipItem)mapped[idx];
						if (item.isSpacer == false)
						{
							// The indexes are set before the type filter, so they come from the
							// last non-spacer item even when its type is excluded.
							dataIndex = item.index;
							seriesIndex = item.seriesIndex;
							switch (item.seriesType)
							{
								case CombinedDataItemType.Column:
								case CombinedDataItemType.Bar:
								case CombinedDataItemType.OHLC:
								case CombinedDataItemType.Candlestick:
								case CombinedDataItemType.Area:
								case CombinedDataItemType.Line:
								case CombinedDataItemType.Scatter:
								case CombinedDataItemType.Bubble:
								case CombinedDataItemType.Trendline:
								case CombinedDataItemType.StackedBar:
								case CombinedDataItemType.StackedColumn:
								case CombinedDataItemType.StackedArea:
								case CombinedDataItemType.StackedLine:
									break;
								default:
									// Inside the switch, continue moves on to the next item of the
									// for loop, skipping it.
									continue;
							}
							
							item.distanceFromTouchPoint = (x - item.point.X) * (x - item.point.X) + (y - item.point.Y) * (y - item.point.Y);
							_items.Add(item);
							// Items sharing a seriesKey overwrite each other, so the last one
							// wins.
							crosshairsPoints[item.seriesKey] = item;
						}
					}
				}
				
				// The point (-1, -1) stands for no crosshairs, matching ClearAdornments.
				NativePoint newCrosshairsPoint = _items.Count > 0 ? this.GetTooltipOriginPoint(_items, x, y) : new NativePoint(-1, -1);
				NativePoint previousPoint = this.Chart.GetPreviousTouchPoint();
				bool changingClickState = isClick != this.Chart.UsingClickAdorners;
				// A redraw happens only if the anchor moved, the row changed, or the mode switched
				// between click and hover.
				if ((newCrosshairsPoint.X != previousPoint.X || newCrosshairsPoint.Y != previousPoint.Y || dataIndex != this.Chart.HighlightIndex) || changingClickState)
				{
					// Clearing requests are ignored while the chart is animating.
					if (dataIndex == -1 && ((SnapshotView)this.Chart).IsAnimating())
					{
						return;
					}

					this.Chart.UsingClickAdorners = isClick;
					
					// Appearing, disappearing or switching mode is animated, and HighlightIndex is
					// committed only when the animation finishes. Moving between rows while
					// already highlighted redraws directly.
					if (dataIndex == -1 || this.Chart.HighlightIndex == -1 || changingClickState)
					{
						this.Chart.SetupAdornmentAnimation(dataIndex, seriesIndex);
						((AnimatedSnapshotView)this.Chart).Animate(()=>
							{
								this.Chart.InvalidateCrosshairs(newCrosshairsPoint, crosshairsPoints);
								this.Chart.InvalidateHighlighting(dataIndex, seriesIndex);
							}, 
							(bool finished)=>
							{
								if (finished)
								{
									this.Chart.HighlightIndex = dataIndex;
								}
							},
							(float)this.CurrentTheme.AnimationDuration);
					}
					else
					{
						if (newCrosshairsPoint.X != previousPoint.X || newCrosshairsPoint.Y != previousPoint.Y || dataIndex != this.Chart.HighlightIndex)
						{
							this.Chart.InvalidateCrosshairs(newCrosshairsPoint, crosshairsPoints);
							this.Chart.InvalidateHighlighting(dataIndex, seriesIndex);
							((SnapshotView)this.Chart).Update(false);
						}
					}
				}
			}
		}

		/// <summary>
		/// Crosshairs are hidden at once. Highlighting fades out in an animation only if a row is
		/// highlighted, with the index reset to -1 on completion. The animate flag is used only by
		/// the base call.
		/// </summary>
		override public void ClearAdornments(bool animate)
		{
			this.Chart.InvalidateCrosshairs(new NativePoint(-1, -1), new CPDictionary());
			if (this.Chart.HighlightIndex != -1)
			{
				((AnimatedSnapshotView)this.Chart).Animate(()=>
					{
						this.Chart.InvalidateHighlighting(-1, -1);
					}, 
					(bool finished)=>
					{
						if (finished)
						{
							this.Chart.HighlightIndex = -1;
						}
					}, 
					(float)this.CurrentTheme.AnimationDuration);
			}
			
			base.ClearAdornments(animate);
		}

		override protected Boolean CanShowTooltips()
		{
			return this.Chart.DisplayTooltips;
		}

		/// <summary>
		/// With considerBoundsWidth, spans the left and right edges of all item bounds. Without it,
		/// minX and maxX both become the smallest horizontal center. Both are then padded by the
		/// densified TOOLTIP_OFFSET. Example: centers 50 and 30 with an offset of 10 give a right
		/// point of 40 and a left point of 20, at the canvas's center y.
		/// </summary>
		protected NativePoint GetVerticallyPinnedTooltipPoint(CPList tooltips, bool considerBoundsWidth, bool onRight)
		{
			float minX = -1;
			float maxX = -1;
			for (int i = 0; i < tooltips.Count; ++i)
			{
				TooltipItem tooltip = ((TooltipItem)tooltips[i]);
				if (tooltip.isSpacer == true)
				{
					continue;
				}
				if (considerBoundsWidth)
				{
				
					if (minX == -1)
					{
						minX = tooltip.bounds.X;
						maxX = tooltip.bounds.X + tooltip.bounds.Width;
					}
					else
					{
						minX = (float)Math.Min(minX, tooltip.bounds.X);
						maxX = (float)Math.Max(maxX, tooltip.bounds.X + tooltip.bounds.Width);
					}
				}
				else
				{
					float minPoint = tooltip.bounds.X + tooltip.bounds.Width / 2;
					if (minX == -1)
					{
						minX = maxX = minPoint;
					}
					else
					{
						minX = maxX = (float)Math.Min(minX, minPoint);
					}
				}
			}
			
			float overflow = (float)NativeUIUtility.Utility().Densify(TOOLTIP_OFFSET);
			maxX += overflow;
			minX -= overflow;
			
			return new NativePoint((float)(onRight ? maxX : minX), this.Chart.CanvasCenterY);
		}

		/// <summary>
		/// Vertical counterpart of the method above. onTop returns the padded minimum Y and
		/// otherwise the padded maximum Y, with x at the canvas's horizontal center.
		/// </summary>
		protected NativePoint GetHorizontallyPinnedTooltipPoint(CPList tooltips, bool considerBoundsHeight, bool onTop)
		{
			float minY = -1;
			float maxY = -1;
			for (int i = 0; i < tooltips.Count; ++i)
			{
				TooltipItem tooltip = ((TooltipItem)tooltips[i]);
				if (tooltip.isSpacer == true)
				{
					continue;
				}
				if (considerBoundsHeight)
				{
					if (minY == -1)
					{
						minY = tooltip.bounds.Y;
						maxY = tooltip.bounds.Y + tooltip.bounds.Height;
					}
					else
					{
						minY = (float)Math.Min(minY, tooltip.bounds.Y);
						maxY = (float)Math.Max(maxY, tooltip.bounds.Y + tooltip.bounds.Height);
					}
				}
				else
				{
					float minPoint = tooltip.bounds.Y + tooltip.bounds.Height / 2;
					if (minY == -1)
					{
						minY = maxY = minPoint;
					}
					else
					{
						minY = maxY = (float)Math.Min(minY, minPoint);
					}
				}
			}
			
			float overflow = (float)NativeUIUtility.Utility().Densify(TOOLTIP_OFFSET);
			maxY += overflow;
			minY -= overflow;
			
			return new NativePoint(this.Chart.CanvasCenterX, (float)(onTop ? minY : maxY));
		}
	}
}
