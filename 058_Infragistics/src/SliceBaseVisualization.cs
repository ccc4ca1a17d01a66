/*
 * Abstract base for slice charts that reduces a widget's table result to one label column and one
 * value column, formats and colors those values, and shows tooltips and highlight adornments for
 * the slice under the pointer. The constructor gets the chart from the subclass's CreateChart,
 * wires a click handler and adds the chart as a subview. ReloadData resolves LabelColumnIndex and
 * ValueColumnIndex, which the click and tooltip code later read, then feeds labels, values and
 * per-slice colors into the chart, either at once or inside an animation. ApplySettings and
 * ApplyTheme push settings and theme values onto the same chart. The adornment methods track the
 * highlighted slice through the chart's HighlightIndex, where -1 means none.
 */
using Infragistics.Clay.WPF.Core.Converters;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System;
using System.Linq;
using System.Windows;

namespace Infragistics
{
    /// <summary>
    /// The chart a subclass returns is cast to SnapshotView and AnimatedSnapshotView throughout, so
    /// it must be both or those casts throw InvalidCastException.
    /// </summary>
    public abstract class SliceBaseVisualization : BaseVisualization
    {
        #region VARIABLES
        /// <summary>
        /// Set once in the constructor and never replaced here; every visual, data and interaction
        /// method works on this one chart.
        /// </summary>
        protected SliceChartBase SliceChart;

        //VISUALIZATION DATA
        protected int LabelColumnIndex;
        /// <summary>
        /// After ReloadData, -1 means no usable numeric column was found; value formatting and the
        /// tooltip category both read this index.
        /// </summary>
        protected int ValueColumnIndex;

        /// <summary>
        /// Offset into the theme's brush sequence, read from settings in ApplySettings; a null
        /// setting becomes 0.
        /// </summary>
        protected int BrushOffsetIndex;
        #endregion

        public SliceChartBase GetSliceChart()
        {
            return SliceChart;
        }
        public int GetValueColumnIndex()
        {
            return ValueColumnIndex;
        }

        /// <summary>
        /// Also passed as the column index to WidgetClicked when a slice is clicked.
        /// </summary>
        protected override int GetLabelColumnIndex()
        {
            return LabelColumnIndex;
        }

        #region CONSTRUCTORS
        public SliceBaseVisualization(string contextId)
        : base(contextId)
        {
            SliceChart = CreateChart();
            // Text for the slice that groups small values; the grouping cutoff is
            // OthersSliceThreshold, set in ApplySettings.
            SliceChart.OthersSliceText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Others);

            ((SnapshotView)SliceChart).AddViewClicked((x,y )=> {
                // One hit test at the click point drives both the adorners and the row reported to
                // the click handler.
                CPList items = ((SnapshotView)SliceChart).GetItemsAtPoint((float)x, (float)y);
                // The true flag marks these as click adorners; InvalidateAdornments compares it
                // with UsingClickAdorners to decide whether to animate.
                CreateAndDisplayAdorners(items, x, y, true);

                if (WidgetClickedBlock != null)
                {

                    // GetRowIndex gives the first hit item's index, so a click on empty space
                    // still reports row -1.
                    int rowIndex = GetRowIndex(items);
                    int columnIndex = GetLabelColumnIndex();

                    WidgetClicked(rowIndex, columnIndex);
                }
            });
            this.AddSubview(SliceChart);
        }

        /// <summary>
        /// Runs from the base constructor before the subclass constructor body, so an override
        /// cannot rely on fields that body sets.
        /// </summary>
        protected abstract SliceChartBase CreateChart();

        #endregion

        #region VISUAL

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // The chart fills the whole visualization, from the origin to the new width and
            // height.
            this.MeasureView(SliceChart, 0, 0, w, h);
        }

        protected override void ToggleNoData(bool hasData)
        {
            base.ToggleNoData(hasData);
            // With no data the chart is hidden, leaving only the base class's no-data state
            // visible.
            this.SliceChart.IsHidden = !hasData;
        }

        public override void ApplyTheme()
        {
            base.ApplyTheme();


            // -- APPLY THEMEING
            DashboardTheme theme = this.Theme;
            ((SnapshotView)SliceChart).Font = base.CurrentTheme.RegularFont.Source;
            ((SnapshotView)SliceChart).FontColor = theme.ResolveNativeColor(ColorUtility.TransitionAlpha(theme.ForegroundColor, DashboardTheme.OPACITY_80));
            // The Others slice takes theme.CFNoneColor, not a brush from the palette that
            // ProcessData uses for ordinary slices.
            SliceChart.OthersSliceColor = ColorUtility.ConvertToNative(theme.CFNoneColor);
            SliceChart.ApplyColorsToNonVisibleSlices = false;

            ((SnapshotView)SliceChart).LabelMaxFontSize = (float)this.CurrentTheme.FontSizeBody;
            ((SnapshotView)SliceChart).LabelMinFontSize = (float)this.CurrentTheme.FontSizeSecondary;
            SliceChart.LegendFontSize = (float)this.CurrentTheme.FontSizeSecondary;

            // Tooltips stay off unless both the wrapper and its delegate exist and the delegate
            // enables hover tooltips; CanShowTooltips returns this flag.
            WidgetDelegate wdel = this.WidgetWrapper == null ? null : this.WidgetWrapper.WidgetDelegate;
            SliceChart.DisplayTooltips = wdel != null ? wdel.HoverTooltipsEnabled() : false;
        }
        #endregion

        #region DATA
        public Infragistics.ReportPlus.DashboardModel.ChartVisualizationSettings Settings
        {
            get
            {
                // Needs WidgetWrapper and its Widget to be non-null, and throws
                // InvalidCastException if the settings are not ChartVisualizationSettings.
                return (Infragistics.ReportPlus.DashboardModel.ChartVisualizationSettings)this.WidgetWrapper.Widget.VisualizationSettings;
            }
        }

        public override void ApplySettings()
        {
            base.ApplySettings();
            Infragistics.ReportPlus.DashboardModel.ChartVisualizationSettings settings;
            settings = Settings;

            //- APPLY SETTINGS
            SliceChart.LegendLocation = settings.ShowLegends ? LegendLocation.Right : LegendLocation.None;
            SliceChart.LabelType = VisualizationHelper.ResolveSliceLabelType(settings.LabelDisplayMode);
            SliceChart.IncludeZeroValuesInLegend = settings.ShowZeroValuesInLegend;
            SliceChart.OthersSliceThreshold = (float)settings.OthersSliceThreshold;


            int brushOff = settings.BrushOffsetIndex;

            // A null-int setting becomes offset 0; any other value is unwrapped and shifts which
            // theme brush the first slice gets.
            this.BrushOffsetIndex = NativeDataLayerUtility.IsNullInt(brushOff) ? 0 : NativeDataLayerUtility.UnwrapInt(brushOff);
        }

        /// <summary>
        /// Copies the value column's number format (decimal digits, negative style, format type,
        /// currency, grouping, locale) onto the chart.
        /// </summary>
        void ApplyFormattingForColumn(TableColumn col)
        {
            NumberFormattingSpec spec = DataTableResultHelper.ResolveNumberSpec(col);
            SliceChart.ValueFormatFractionDigits = spec.DecimalDigits;
            // Any negative format other than MINUS_SIGN is shown with parentheses.
            SliceChart.ValueFormatNegativeMode = (spec.NegativeFormat == DashboardNegativeFormatType.MINUS_SIGN ? FormatSettingsNegativeNumberMode.MinusSign : FormatSettingsNegativeNumberMode.Parentheses);
            SliceChart.ValueFormatType = VisualizationHelper.ResolveFormattingType(spec.FormatType);
            SliceChart.ValueFormatMKFormatting = spec.MKFormat;
            // A null currency symbol falls back to "$".
            SliceChart.ValueFormatCurrencySymbol = (spec.CurrencySymbol == null ? "$" : spec.CurrencySymbol);
            SliceChart.ValueFormatShowGroupingSeparator = spec.ShowGroupingSeparator;
            SliceChart.ValueFormatLocale = spec.Locale;
            
        }

        public override void ResetVisualization(bool hard)
        {
            // The hard flag is not read; every reset clears the chart's data and then updates it.
            SliceChart.ClearData();
            ((SnapshotView)SliceChart).Update(false);
        }
        protected override void ReloadData()
        {
            base.ReloadData();
            // Captured by the Animate closure below, so ProcessData works on this same result even
            // when it runs inside the animation.
            IDataTableResult data = this.WidgetWrapper.Data;

            if (HasData())
            {

                Infragistics.ReportPlus.DashboardModel.ChartVisualizationSettings settings = Settings;
                //- RESOLVE COLUMN INDICES FROM FIELDS
                this.LabelColumnIndex = DataTableResultHelper.ResolveLabelColumnIndex(data, settings.LabelField);
                // Reset first so that a failed search leaves -1 rather than the previous load's
                // column.
                this.ValueColumnIndex = -1;

                //- RESOLVE SERIES FIELDS TO COLUMN NUMBERS;
                if (settings.Series != null && settings.Series.Count > 0)
                {
                    // The first series field that resolves to an existing column wins, and any
                    // later series are ignored.
                    for (int i = 0, length = settings.Series.Count; i < length; i++)
                    {
                        string seriesName = settings.Series[i];
                        int colIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, seriesName);
                        if (colIndex >= 0)
                        {
                            this.ValueColumnIndex = colIndex;
                            break;
                        }

                    }
                }

                if (this.ValueColumnIndex == -1)
                {
                    // Fallback scan when no series matched, limited by the grand-total column
                    // count and MaxNumberOfSeries. Example: 8 columns, 2 grand totals and
                    // MaxNumberOfSeries of 10 give maxCount = min(6, 10) = 6, so columns 0 to 5
                    // are checked.
                    int maxCount = Math.Min(DataTableResultHelper.GetColumnCount(data) - DataTableResultHelper.GetGrandTotalsColumnCount(data), MaxNumberOfSeries);
                    for (int i = 0; i < maxCount; i++)
                    {
                        // Takes the first Number column that is not also the label column.
                        if (DataTableResultHelper.GetColumnTypeAtIndex(data, i) == DashboardDataType.Number && i != this.LabelColumnIndex)
                        {
                            this.ValueColumnIndex = i;
                            break;
                        }
                    }
                }

                // Without both columns there is nothing to slice, so the no-data state is shown
                // and no formatting or data is applied.
                if (this.LabelColumnIndex == -1 || this.ValueColumnIndex == -1)
                {
                    ToggleNoData(false);
                    return;
                }

                ApplyFormattingForColumn(DataTableResultHelper.GetColumnAtIndex(data, this.ValueColumnIndex));

                // An already loaded widget gets its data replaced and redrawn at once; a first
                // load applies the data inside an animation lasting
                // VisualizationAnimationDuration.
                if (this.WidgetWrapper.AlreadyLoaded)
                {
                    ProcessData(data, this.LabelColumnIndex, this.ValueColumnIndex);
                    ((SnapshotView)SliceChart).Update(false);
                }
                else
                {
                    ((AnimatedSnapshotView)SliceChart).Animate(
                        () =>
                        {
                            ProcessData(data, this.LabelColumnIndex, this.ValueColumnIndex);
                        },
                        (float)this.VisualizationAnimationDuration
                    );
                }

            }
            else
            {
                ToggleNoData(false);
            }

        }
        #endregion

        public override void RefreshSettings()
        {
            ((AnimatedSnapshotView)SliceChart).Animate(
                () =>
                {
                    // Settings changes are applied inside an animation here, unlike a direct
                    // ApplySettings call.
                    ApplySettings();
                },
                (float)this.VisualizationAnimationDuration
            );
        }

        void ProcessData(IDataTableResult data, int labelColIndex, int valueColIndex)
        {


            Infragistics.ReportPlus.DashboardModel.Widget widget = this.WidgetWrapper.Widget;

            // The label column's name, which is passed to the delegate so it can choose a color
            // per label.
            string columnName = DataTableResultHelper.GetNameForColumnAtIndex(data, labelColIndex);

            //- LABELS
            object[] labels = DataTableResultHelper.ResolveLabels(data, labelColIndex, true);

            //- VALUES
            double[] values = DataTableResultHelper.ResolveValues(data, valueColIndex);
            SliceChart.SetRawData(values, labels);

            // - COLORS
            int length = values.Length;
            CPList colors = new CPList();

            for (int i = 0; i < length; i++)
            {
                // The default color comes from the theme for slice i, shifted by BrushOffsetIndex.
                int val = VisualizationHelper.ResolveBrushForIndex(this.Theme, this.BrushOffsetIndex, i);

                System.Windows.Media.Color clr = NativeColorUtility.ConvertIntToNativeColor(val);

                // A delegate may replace the default; its native color is converted to an int and
                // back, so both paths add the same kind of value.
                if (this.WidgetWrapper.WidgetDelegate != null)
                {
                    // labels[i] is cast to string, so labels must hold strings or null and have at
                    // least as many entries as values.
                    val = NativeColorUtility.ConvertNativeColorToInt(this.WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, clr, columnName, (string)labels[i]));
                }
                colors.Add(NativeColorUtility.ConvertIntToNativeColor(val));

            }
            // One color per value, in value order, set after SetRawData.
            SliceChart.SetColors(colors);
        }

        #region INTERACTION

        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {

            // Reports the pointer-down as handled without acting on it; clicks go through the
            // handler wired in the constructor.
            return true;
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }
        #endregion


        #region TOOLTIP
        /// <summary>
        /// Builds one popup item per hit item, all with the value column's label as category, and
        /// skips items whose formatted value is "NaN". Returns null for a non-list or an empty
        /// list.
        /// </summary>
        protected override CPList ExtractToolTipInfo(object tooltipsObject)
        {
            if (tooltipsObject is CPList)
            {
                CPList tooltipItems = (CPList)tooltipsObject;

                if (tooltipItems.Count > 0)
                {
                    CPList tooltipPopupItems = new CPList();
                    TooltipItem tooltipItem = (TooltipItem)tooltipItems[0];

                    for (int i = 0; i < tooltipItems.Count; i++)
                    {
                        tooltipItem = (TooltipItem)tooltipItems[i];

                        String category = DataTableResultHelper.GetLabelForColumnAtIndex(this.WidgetWrapper.Data, this.ValueColumnIndex);
                        if (!tooltipItem.valueFormatted.Equals("NaN"))
                        {
                            // Example: valueFormatted "1,200" and percentage "25%" give "1,200
                            // (25%)".
                            String value = tooltipItem.valueFormatted + " " + "(" + tooltipItem.percentage + ")";
                            tooltipPopupItems.Add(new TooltipPopupItem(ContextId, category, value, tooltipItem.color, null, null));
                        }
                    }

                    return tooltipPopupItems;
                }
            }


            return null;
        }

        protected override String GetTooltipTitle(object tooltipsObject)
        {
            if (tooltipsObject is CPList)
            {
                CPList tooltipItems = (CPList)tooltipsObject;

                if (tooltipItems.Count > 0)
                {

                    //- TITLE IS THE TIME TOP OF THE TOOLTIP
                    TooltipItem tooltipItem = (TooltipItem)tooltipItems[0];
                    // The title is the first hit item's legend text; the method returns an empty
                    // string when nothing was hit.
                    return tooltipItem.legendText;

                }
            }

            return "";
        }

        protected override int GetRowIndex(object tooltipsObject)
        {
            if (tooltipsObject is CPList)
            {
                CPList tooltipItems = (CPList)tooltipsObject;
                if (tooltipItems.Count > 0)
                {
                    TooltipItem tooltipItem = (TooltipItem)tooltipItems[0];

                    // The row is the first hit item's data index; -1 means nothing was hit.
                    return tooltipItem.index;
                }
            }

            return -1;
        }

        protected override CPList GetTooltipItemsAtPoint(double x, double y)
        {
            return ((SnapshotView)SliceChart).GetItemsAtPoint((float)x, (float)y);
        }

        protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y)
        {
            if (tooltipsObject is CPList)
            {

                CPList tooltipItems = (CPList)tooltipsObject;

                if (tooltipItems.Count > 0)
                {
                    TooltipItem tooltipItem = (TooltipItem)tooltipItems[0];

                    // Anchors the tooltip at the centre of the first hit slice; with no hit it
                    // falls back to the pointer position below.
                    return SliceChart.GetCenterOfSliceAtIndex(tooltipItem.index);

                }

            }

            return new NativePoint((float)x, (float)y);

        }
        #endregion

        #region ADORNMENTS
        protected override void InvalidateAdornments(object items, double x, double y, bool isClick)
        {
            if (items != null)
            {
                CPList tooltipItems = (CPList)items;
                // Becomes the index of the first non-spacer item; it stays -1 when the list is
                // empty or holds only spacers.
                int dataIndex = -1;
                if (tooltipItems.Count > 0)
                {
                    for (int i = 0; i < tooltipItems.Count; i++)
                    {
                        TooltipItem tooltipItem = (TooltipItem)tooltipItems[i];

                        if (!tooltipItem.isSpacer)
                        {
                            dataIndex = tooltipItem.index;
                            break;
                        }
                    }
                }
                // With nothing to highlight while the chart is animating, the current adornment
                // state is left alone.
                if (dataIndex == -1 && ((SnapshotView)SliceChart).IsAnimating())
                {
                    return;
                }

                // True when switching between hover and click adorners; it must be computed before
                // the next line overwrites UsingClickAdorners.
                bool swapClickMethod = isClick != SliceChart.UsingClickAdorners;
                SliceChart.UsingClickAdorners = isClick;
                // Clearing, a first highlight and a mode switch are animated, and HighlightIndex
                // is set only if the animation finishes, so an unfinished run keeps the old index.
                if (dataIndex == -1 || SliceChart.HighlightIndex == -1 || swapClickMethod)
                {
                    SliceChart.SetupAdornmentAnimation(dataIndex);
                    ((AnimatedSnapshotView)this.SliceChart).Animate(
                        () =>
                        {
                            SliceChart.InvalidateAdornments(dataIndex);
                        },
                        (finished) =>
                        {
                            if (finished)
                            {
                                SliceChart.HighlightIndex = dataIndex;
                            }
                        },
                        (float)this.CurrentTheme.AnimationDuration
                    );
                }
                else
                {
                    //- HIGHLIGHT INDEX HAS CHANGED
                    if (dataIndex != SliceChart.HighlightIndex)
                    {
                        // Moving to another slice in the same mode redraws at once, and this path
                        // does not set HighlightIndex itself.
                        SliceChart.InvalidateAdornments(dataIndex);
                        ((SnapshotView)SliceChart).Update(false);
                    }
                }
            }

        }
        public override void ClearAdornments(bool animate)
        {
            base.ClearAdornments(animate);

            // Nothing to clear when no slice is highlighted; otherwise adornments are animated to
            // -1, and HighlightIndex becomes -1 only if the animation finishes.
            if (SliceChart.HighlightIndex != -1)
            {
                ((AnimatedSnapshotView)this.SliceChart).Animate(
                    () =>
                    {
                        SliceChart.InvalidateAdornments(-1);
                    },
                    (finished) =>
                    {
                        if (finished)
                        {
                            SliceChart.HighlightIndex = -1;
                        }
                    },
                    (float)this.CurrentTheme.AnimationDuration
                );
            }
        }
        #endregion
        protected override bool CanShowTooltips()
        {
            // Returns the flag that ApplyTheme sets from the widget delegate.
            return SliceChart.DisplayTooltips;
        }
    }
}
