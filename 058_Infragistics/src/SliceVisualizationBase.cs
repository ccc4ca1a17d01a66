/*
 * Provides the shared flow for charts that show one label column against one value column as
 * slices. The constructor creates the legend, calls the subclass's CreateChart and
 * CreateAdditionalUIElements, and adds the chart as a subview. ReloadData picks the label and
 * value columns and loads the value column's number format into the ValueFormat fields. It then
 * hands off to the subclass's ProcessData and shows the legend if the settings ask for it.
 * SizeChanged measures the legend first and stores its height in HeightOffset, which the
 * subclasses use to place their chart below it. The tooltip methods turn the subclass's
 * TooltipItem lists into popup rows, a row index and a title.
 */
using System;
using Infragistics;
using System.Windows.Media;

namespace Infragistics
{
	public abstract class SliceVisualizationBase : InteractiveVisualization
	{
		// Layout
		protected double HeightOffset;


		// State
		protected RVItemLegend Legend;
		/// <summary>
		/// This holds the view returned by CreateChart. ToggleNoData casts it to NativePanel to
		/// hide it.
		/// </summary>
		protected CPViewBase SliceChart;
		protected int LabelColumnIndex;
		protected int ValueColumnIndex;
		/// <summary>
		/// This offset shifts the palette position used for slice brushes. It is read from settings
		/// and defaults to 0.
		/// </summary>
		protected int BrushOffsetIndex;

		// Data insight
		protected string ValueFieldName;
		protected Infragistics.ReportPlus.DashboardModel.FormattingSpec ValueFormattingSpec;
		protected int ValueFormatFractionDigits;
		protected FormatSettingsNegativeNumberMode ValueFormatNegativeMode;
		protected FormatSettingsNumberType ValueFormatType;
		protected CPMKFormattingType ValueFormatMKFormatting;
		protected string ValueFormatCurrencySymbol;
		protected bool ValueFormatShowGroupingSeparator;
		protected string ValueFormatLocale;

		// Abstract
		protected abstract CPViewBase CreateChart();
		protected abstract void CreateAdditionalUIElements();
		protected abstract void ProcessData(Infragistics.ReportPlus.DataLayer.IDataTableResult data, int labelColIndex, int valueColIndex, bool animate, Infragistics.ReportPlus.DataLayer.IDataTableResult highlightedData);
		protected abstract void ProcessDataForAdditionalUIElements();
		protected abstract void SetLegend(RVItemLegend legend);

		// Etc
		public Infragistics.ReportPlus.DashboardModel.ChartVisualizationSettings Settings 
		{
			get 
			{
				// This is null when the widget's settings are not chart settings. MeasureLegend
				// checks for that case.
				if(!(WidgetWrapper.Widget.VisualizationSettings is Infragistics.ReportPlus.DashboardModel.ChartVisualizationSettings))
				{
					return null;
				}
				return (Infragistics.ReportPlus.DashboardModel.ChartVisualizationSettings)WidgetWrapper.Widget.VisualizationSettings;
			}
		}

		// State
		public CPViewBase GetSliceChart()
		{
			return SliceChart;
		}

		public int GetValueColumnIndex()
		{
			return ValueColumnIndex;
		}

		protected override int GetLabelColumnIndex()
		{
			return LabelColumnIndex;
		}


		// Init
		public SliceVisualizationBase(string contextId) : base(contextId)
		{
			Legend = new RVItemLegend();
			Legend.AddElementToView(this);

			// These calls run before the subclass constructor body. Subclass CreateChart and
			// CreateAdditionalUIElements implementations must only use state that exists at this
			// point.
			SliceChart = CreateChart();
			AddSubview(SliceChart);
			CreateAdditionalUIElements();
		}
        private void ApplyFormattingForColumn(Infragistics.ReportPlus.DataLayer.TableColumn col)
        {
            var spec = DataTableResultHelper.ResolveNumberSpec(col);

            ValueFormatFractionDigits = spec.DecimalDigits;
            // Only the Parentheses format maps to parentheses. Every other negative format uses a
            // minus sign.
            ValueFormatNegativeMode = spec.NegativeFormat == Infragistics.ReportPlus.DashboardModel.DashboardNegativeFormatType.Parentheses ? 
                FormatSettingsNegativeNumberMode.Parentheses : FormatSettingsNegativeNumberMode.NegativeSign;
            ValueFormatType = VisualizationHelper.ResolveFormattingType(spec.FormatType); 
            ValueFormatMKFormatting = spec.MKFormat;
            // When the spec gives no currency symbol, "$" is used.
            ValueFormatCurrencySymbol = spec.CurrencySymbol == null ? "$" : spec.CurrencySymbol;
            ValueFormatShowGroupingSeparator = spec.ShowGroupingSeparator;
            ValueFormatLocale = ((Infragistics.ReportPlus.DashboardModel.FormattingSpec)spec).Locale;
		}

		public override void ApplySettings()
		{
			base.ApplySettings();
			// Brush Offset
			BrushOffsetIndex = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.IsNullInt(Settings.BrushOffsetIndex) ? 0 : Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.UnwrapInt(Settings.BrushOffsetIndex);
		}



        // Tooltip
        protected override CPList ExtractToolTipInfo(object tooltipsObject)
		{
			// Each TooltipItem becomes one popup row, titled either as a total or with the value
			// column's label. Its text is the formatted value followed by the percentage in
			// parentheses. A non-list or empty input returns null.
			if (tooltipsObject is CPList)
			{
				CPList tooltipItems = (CPList)tooltipsObject;
				if (tooltipItems.Count > 0)
				{
					var displayItems = new CPList();
					TooltipItem firstItem = (TooltipItem)tooltipItems[0];
                    for (int i = 0; i < tooltipItems.Count; i++)
					{
                        firstItem = (TooltipItem)tooltipItems[i];

					    string title = null;
                        if(IsTotalTooltip(firstItem))
                        {
                            title = GetTotalTooltipTitle();
                        }
                        else
                        {
                            title = DataTableResultHelper.GetLabelForColumnAtIndex(WidgetWrapper.Data, ValueColumnIndex);  
                        }
                        
						// NOTE - when we have no data the value formatted becomes NaN
						if (firstItem.valueFormatted.Equals("NaN") == false)
						{
							string value = firstItem.valueFormatted + " (" + firstItem.percentage + ")";
							displayItems.Add(new TooltipPopupItem(ContextId, title, value, firstItem.color, null, null));
						}
					}
					return displayItems;
				}
			}
			return null;
		}

		protected override int GetRowIndex(object tooltipsObject)
		{
			// The row index comes from the first item in the list. Without items it is -1.
			if (tooltipsObject is CPList)
			{
				CPList tooltipItems = (CPList)tooltipsObject;
				if (tooltipItems.Count > 0)
				{
					TooltipItem firstItem = (TooltipItem)tooltipItems[0];
					return firstItem.index;
				}
			}
			return -1;
		}
		protected override string GetTooltipTitle(object tooltipsObject)
		{
			if (tooltipsObject is CPList)
			{
				CPList tooltipItems = (CPList)tooltipsObject;
				if (tooltipItems.Count > 0)
				{
					// The title is the first item's legend text. Without items it is an empty
					// string.
					TooltipItem firstItem = (TooltipItem)tooltipItems[0];
					return firstItem.legendText;
				}
			}
			return "";
		}


        // Processing Data
        protected override void ReloadData()
		{	
			base.ReloadData();

			Infragistics.ReportPlus.DataLayer.IDataTableResult data = WidgetWrapper.Data;
            Infragistics.ReportPlus.DataLayer.IDataTableResult highlightedData = WidgetWrapper.HighlightedData;
            if (HasData())
			{
				var settings = Settings;
				// The label column is resolved from settings. If that fails, the result is -1 and
				// the no-data state is shown below.
				LabelColumnIndex = DataTableResultHelper.ResolveLabelColumnIndex(data, settings.LabelField);
				ValueColumnIndex = -1;
				// The first configured series field that resolves to a column is used. Later
				// series are ignored.
				if (settings.Series != null && settings.Series.Count > 0)
				{
					int numSeries = settings.Series.Count;
					for (int i = 0; i < numSeries; i++)
					{
						string fieldName = settings.Series[i];
						int col = DataTableResultHelper.ResolveColumnIndexForFieldName(data, fieldName);
						if (col >= 0)
						{
							ValueColumnIndex = col;
							break;
						}
					}
				}

				if (ValueColumnIndex == -1)
				{
					// Fallback: the first Number column that is not the label column, scanned over
					// at most min(non-grand-total columns, MaxNumberOfSeries). For the columns
					// Text, Number, Number with the label column at 0, the value column is 1.
					int columnCount = DataTableResultHelper.GetColumnCount(data) - DataTableResultHelper.GetGrandTotalsColumnCount(data);
					int maxCount = Math.Min(columnCount, MaxNumberOfSeries);
					for (int i = 0; i < maxCount; i++)
					{
						if (DataTableResultHelper.GetColumnTypeAtIndex(data, i) == Infragistics.ReportPlus.DashboardModel.DashboardDataType.Number)
						{
							if (i != LabelColumnIndex)
							{
								ValueColumnIndex = i;
								break;
							}
						}
					}
				}

				if (LabelColumnIndex == -1 || ValueColumnIndex == -1)
				{
					ToggleNoData(false);
					return;
				}

                // Formatting is loaded before ProcessData because the slice labels are formatted
                // from these fields.
                ApplyFormattingForColumn(DataTableResultHelper.GetColumnAtIndex(data, ValueColumnIndex)); // NOTE - formatting is specialized here
                
				// Animation is requested only when the widget has not loaded before.
				ProcessData(data, LabelColumnIndex, ValueColumnIndex, !WidgetWrapper.AlreadyLoaded, highlightedData);

                if (Settings.ShowLegends)
				{
					ShowLegend();
				}
            }
            else
            {
                ToggleNoData(false);
            }
		}
		protected override void ToggleNoData(bool hasData)
		{
			// The chart is hidden whenever the no-data state is shown.
			base.ToggleNoData(hasData);
			((System.Windows.Controls.NativePanel)SliceChart).IsHidden = !hasData;
		}
		protected virtual void ShowLegend()
		{
			// The legend takes the theme foreground at 90% opacity and the secondary font before
			// the subclass attaches it to its chart.
			Legend.SetForeground(ColorUtility.TransitionAlpha(Theme.ForegroundColor, DashboardTheme.OPACITY_90));
			Legend.SetFont(CurrentTheme.RegularFont, CurrentTheme.FontSizeSecondary);
			SetLegend(Legend);
		}


		// Measuring
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			MeasureLegend(w, h);
		}
		public void MeasureLegend(double w, double h)
		{
			// HeightOffset resets to 0 first, so with no settings, a hidden legend or a short
			// view, the chart gets the full height.
			HeightOffset = 0.0;
			if (Settings == null) 
			{
				return;
			}
			// The legend is shown only when the view is taller than 125 densified units.
			if (Settings.ShowLegends && h > Infragistics.NativeUIUtility.Utility().Densify(125.0))
			{
				Legend.AddElementToView(this);

				NativeSize meas = new NativeSize(0.0f, 0.0f);
				if (Legend != null)
				{
					// The legend may take at most a third of the height. In a 300-high view, that
					// limit is 100.
					meas = Legend.Measure(this, 0, 0, w, h / 3.0);
				}
				// If we have a super thin area, just don't show the legend/
				if (meas.Height == 0.0f && meas.Width == 0.0f)
				{
					Legend.RemoveElementFromView(this);
				}
				else
				{
					double topPaddingSize = CurrentTheme.Padding5;

					// For a legend measuring 40 high with a padding of 5, the chart starts 45
					// units down.
					HeightOffset = meas.Height + topPaddingSize;
				}
			}
			else
			{
				Legend.RemoveElementFromView(this);
			}
		}
	}
}
