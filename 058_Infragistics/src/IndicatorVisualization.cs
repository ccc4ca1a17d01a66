/*
 * Shows a current-versus-previous comparison, either as one large indicator or as a grid with one
 * indicator per row, and the data table's column count decides which. ReloadData builds
 * IndicatorData snapshots through the static GetIndicatorData, which uses GetShape and
 * GetBandColor to derive variation, arrow shape and colour. It then either pushes one snapshot
 * into the single RPIndicator or hands the list to the grid data source helper. Grid cells call
 * back into CellDataSet and CellClicked, because this class is their setup delegate. ApplySettings
 * fills the colour-flip and difference-mode fields that those later calls read. Tooltip hooks read
 * the IndicatorData object attached to a clicked cell.
 */
namespace Infragistics
{
    using System;
    using ReportPlus.DashboardModel;
    using ReportPlus.DataLayer.Enumerations;
    using Infragistics;
    using System.Windows;
    using ReportPlus.DataLayer;
    using System.Windows.Media;
    using System.Windows.Controls;
    using System.Windows.Shapes;
    using System.Windows.Threading;

    /// <summary>
    /// Acts as a visualization and, through CPGridViewCellSetupDelegate, as the setup delegate for
    /// every grid cell it creates.
    /// </summary>
    public class IndicatorVisualization : BaseVisualization, CPGridViewCellSetupDelegate
    {
        /// <summary>
        /// Used only in two-column mode. Both it and _grid are subviews, and ReloadData keeps at
        /// most one of them visible.
        /// </summary>
        private RPIndicator _indicator;
        private CPGridView _grid;
        /// <summary>
        /// Holds the IndicatorData list for three-column mode and controls grid row height, which
        /// SizeChanged resets and may clamp.
        /// </summary>
        private CPGridViewSingleFieldDynamicColumnDataSourceHelper _dsh;

        /// <summary>
        /// When true, GetBandColor swaps the colours so that a rise shows red and a fall shows
        /// green.
        /// </summary>
        private bool _positiveIsRed;
        private DashboardIndicatorDifferenceMode _differenceMode;

        /// <summary>
        /// When true, ReloadData still stores the items in _dsh but does not bind or refresh the
        /// grid, and each cell receives the flag through SetItem.
        /// </summary>
        public bool SkipRender = false;

        public IndicatorVisualization(string contextId) : base(contextId)
        {
            // CreateIndicator is virtual, so a subclass can supply the indicator instance that
            // this constructor adds as a subview.
            _indicator = CreateIndicator();

            AddSubview(_indicator);

            _grid = new CPGridView(ContextId);
            _grid.HeaderHeight = 0;
            UIUtility.SetAccessibilityName(_grid, "IndicatorGridView");
            _grid.SelectionType = CPGridViewSelectionType.Single;
            _grid.RowSeparatorHeight = 0;

            double totalSpace = NativeUIUtility.Utility().Densify(200);
            double maxBarHeight = 0.75;

            // Passing this as the cell delegate routes the grid's click and data-set events back
            // to CellClicked and CellDataSet, and each cell is a new IndicatorCell for the
            // identifier it is given.
            _dsh = new CPGridViewSingleFieldDynamicColumnDataSourceHelper(
                new CPGridViewColumnDefinition(
                    ContextId,
                    this,
                    delegate(string identifier) { return new IndicatorCell(ContextId, identifier); }
                    )
                , totalSpace
                , maxBarHeight);

            AddSubview(_grid);

            // Both views start hidden and stay so until ReloadData or ToggleNoData picks one.
            _indicator.IsHidden = true;
            _grid.IsHidden = true;

            _positiveIsRed = false;
            // These defaults, percentage difference with rises in green, apply until ApplySettings
            // copies the widget's own values.
            _differenceMode = DashboardIndicatorDifferenceMode.Percentage;
        }

        /// <summary>
        /// The cast throws InvalidCastException if the widget carries settings of another type.
        /// </summary>
        public IndicatorVisualizationSettings Settings
        {
            get { return (IndicatorVisualizationSettings)WidgetWrapper.Widget.VisualizationSettings; }
        }

        /// <summary>
        /// Assigns the field as well as returning it, so the constructor's assignment stores the
        /// same instance.
        /// </summary>
        public virtual RPIndicator CreateIndicator()
        {
            _indicator = new RPIndicator(ContextId);
            return _indicator;
        }

        /// <summary>
        /// The single indicator always fills the whole area. The grid's row height is reset to -1
        /// before measuring, and if the visible grid's measured row height reaches or exceeds the
        /// view height, rows are clamped to that height and the helper lays out again. For example,
        /// with h = 150 and a measured row height of 180, rows become 150 high.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            MeasureView(_indicator, 0, 0, w, h);

            _dsh.RowHeight = -1;
            MeasureView(_grid, 0, 0, w, h);

            if (!_grid.IsHidden && _grid.RowHeight >= h)
            {
                _dsh.RowHeight = h;
                _dsh.OnSizeChanged(_grid, w, h);
            }
        }

        /// <summary>
        /// Only the standalone indicator is themed here, because grid cells get their theme in
        /// CellDataSet each time a cell receives data.
        /// </summary>
        public override void ApplyTheme()
        {
            base.ApplyTheme();
            ApplyTheme(_indicator, Theme, false);
        }

        /// <summary>
        /// The label font may range from the theme's large to its small value size, and text and
        /// notice colours are both the foreground colour at 80% opacity.
        /// </summary>
        private void ApplyTheme(RPIndicator indicator, DashboardTheme theme, bool inGrid)
        {
            indicator.LabelMaxFontSize = (float)theme.ValueFontSizeL;
            indicator.LabelMinFontSize = (float)theme.ValueFontSizeS;
            indicator.FontName = NativeUIUtility.Utility().ResolveNativeDrawingFont(CurrentTheme.RegularFontName);
            indicator.TextColor = ColorUtility.ConvertToNative(ColorUtility.TransitionAlpha(theme.ForegroundColor, DashboardTheme.OPACITY_80));
            indicator.NoticeColor = ColorUtility.ConvertToNative(ColorUtility.TransitionAlpha(theme.ForegroundColor, DashboardTheme.OPACITY_80));
        }

        /// <summary>
        /// The copied values are read only by later ApplyIndicatorFormatting and GetIndicatorData
        /// calls, so indicators already drawn keep their look until those run again.
        /// </summary>
        public override void ApplySettings()
        {
            base.ApplySettings();
            _positiveIsRed = Settings.PositiveIsRed;
            _differenceMode = Settings.DifferenceMode;
        }

        /// <summary>
        /// Zeroes the single indicator and redraws it without animation. The grid's data is left as
        /// it is.
        /// </summary>
        public override void ResetVisualization(bool hard)
        {
            _indicator.Value = 0;
            _indicator.Variation = 0;
            _indicator.PrevValue = 0;
            _indicator.Update(false);
        }

        /// <summary>
        /// Hides the grid only when there is no data. Showing data does not reveal the grid,
        /// because ReloadData chooses which view to show.
        /// </summary>
        protected override void ToggleNoData(bool hasData)
        {
            base.ToggleNoData(hasData);
            _indicator.IsHidden = !hasData;
            if (!hasData)
            {
                _grid.IsHidden = true;
            }
        }

        /// <summary>
        /// Two columns give one indicator, three columns give a grid, and any other shape or
        /// missing data shows the no-data state.
        /// </summary>
        protected override void ReloadData()
        {
            base.ReloadData();
            IDataTableResult data = WidgetWrapper.Data;
            if (HasData())
            {
                // In the two-column layout, column 0 is the previous value and column 1 the
                // current value, and only row 0 is used.
                if (data.Table.ColumnCount == 2)
                {
                    ApplyIndicatorFormatting(_indicator, DataTableResultHelper.GetColumnAtIndex(data, 1));
                    IndicatorData indicatorData = GetIndicatorData(0, 1, 0);
                    // Variation is NaN whenever either value is zero, so current 0 against
                    // previous 50 shows the no-data state instead of an indicator.
                    if (indicatorData != null && !double.IsNaN(indicatorData.variation))
                    {
                        indicatorData.noticeTextFirstLine = GetNoticeTextFirstLine();
                        indicatorData.noticeTextSecondLine = GetNoticeTextSecondLine();
                        // Animates only on the widget's first load, when AlreadyLoaded is false.
                        UpdateIndicator(_indicator, indicatorData, !WidgetWrapper.AlreadyLoaded, VisualizationAnimationDuration);
                        _indicator.IsHidden = false;
                    }
                    else
                    {
                        ToggleNoData(false);
                    }
                    _grid.IsHidden = true;
                }
                else if (data.Table.ColumnCount == 3)
                {
                    // In the three-column layout, column 0 is the row label, column 1 the previous
                    // value and column 2 the current value. Unlike the two-column path, rows whose
                    // variation is NaN are kept.
                    CPList items = new CPList();
                    int rows = DataTableResultHelper.GetRowCount(data);
                    for (int i = 0; i < rows; ++i)
                    {
                        // GetIndicatorData returns null only when a column is missing or the value
                        // column is empty, so either every row yields an item or none does.
                        IndicatorData indicatorData = GetIndicatorData(i, 2, 1);
                        if (indicatorData != null)
                        {
                            // The row index lets tooltips and clicks map a cell back to its source
                            // row.
                            indicatorData.rowIndex = i;
                            indicatorData.title = NativeStringUtility.ToString(DataTableResultHelper.GetCellFormattedValue(data, i, 0));
                            indicatorData.noticeTextFirstLine = GetNoticeTextFirstLine();
                            indicatorData.noticeTextSecondLine = GetNoticeTextSecondLine();
                            items.Add(indicatorData);
                        }
                    }
                    if (items.Count == 0)
                    {
                        ToggleNoData(false);
                        return;
                    }

                    _dsh.Data = items;
                    if (SkipRender == false)
                    {
                        _grid.SetDataSource(_dsh);
                        _grid.UpdateData(true);
                    }

                    // Layout is rerun at the current size so the new rows go through the
                    // row-height clamp in SizeChanged.
                    if (CurrentHeight > 0 && CurrentWidth > 0)
                    {
                        SizeChanged(CurrentWidth, CurrentHeight);
                    }

                    _grid.IsHidden = false;
                    _indicator.IsHidden = true;
                }
                else
                {
                    ToggleNoData(false);
                }
            }
            else
            {
                ToggleNoData(false);
            }
        }

        /// <summary>
        /// Copies the column's number spec onto the indicator. Round-parentheses negatives map to
        /// brackets with no minus sign, any other format shows a minus, and a null currency symbol
        /// becomes "$".
        /// </summary>
        private void ApplyIndicatorFormatting(RPIndicator indicator, TableColumn valColumn)
        {
            NumberFormattingSpec formattingSpec = DataTableResultHelper.ResolveNumberSpec(valColumn);
            indicator.ValueFormatFractionDigits = formattingSpec.DecimalDigits;
            indicator.ValueFormatNegativeMode = formattingSpec.NegativeFormat == DashboardNegativeFormatType.Roundeparentheses ? FormatSettingsNegativeNumberMode.BracketsOuterAndMinusOff : FormatSettingsNegativeNumberMode.BracketsOffAndMinusShown;
            indicator.ValueFormatType = VisualizationHelper.ResolveFormattingType(formattingSpec.FormatType);
            indicator.ValueFormatMKFormatting = formattingSpec.MKFormat;
            indicator.ValueFormatCurrencySymbol = formattingSpec.CurrencySymbol == null ? "$" : formattingSpec.CurrencySymbol;
            indicator.ValueFormatShowGroupingSeparator = formattingSpec.ShowGroupingSeparator;
            indicator.ValueFormatLocale = formattingSpec.Locale;

            // An unrecognised mode leaves the indicator's previous difference mode in place.
            switch (_differenceMode)
            {
                case DashboardIndicatorDifferenceMode.Difference: indicator.DifferenceMode = IndicatorDifferenceMode.Diff; break;
                case DashboardIndicatorDifferenceMode.Percentage: indicator.DifferenceMode = IndicatorDifferenceMode.Perc; break;
                case DashboardIndicatorDifferenceMode.Both: indicator.DifferenceMode = IndicatorDifferenceMode.DiffPerc; break;
                default: break;
            }
        }

        /// <summary>
        /// NaN becomes "N/A". Otherwise the value is formatted with long-form MK formatting
        /// whatever the spec's own MK setting is, while the negative style, type, decimals,
        /// currency and locale come from the spec.
        /// </summary>
        private static String GetFormattedValue(double value, NumberFormattingSpec spec)
        {
            if (double.IsNaN(value))
            {
                return "N/A";
            }
            return ChartsUtility.LabelForValue(
                value
                , CPMKFormattingType.LongForm
                , spec.NegativeFormat == DashboardNegativeFormatType.Roundeparentheses ? FormatSettingsNegativeNumberMode.BracketsOuterAndMinusOff : FormatSettingsNegativeNumberMode.BracketsOffAndMinusShown
                , VisualizationHelper.ResolveFormattingType(spec.FormatType)
                , spec.DecimalDigits
                , spec.CurrencySymbol == null ? "$" : spec.CurrencySymbol
                , spec.Locale);
        }

        /// <summary>
        /// Instance shortcut that supplies the widget's data, theme and current colour-flip
        /// setting.
        /// </summary>
        private IndicatorData GetIndicatorData(int row, int colIndex, int prevColIndex)
        {
            return GetIndicatorData(WidgetWrapper.Data, Theme, row, colIndex, prevColIndex, _positiveIsRed);
        }

        /// <summary>
        /// Variation is a fraction, (current - previous) / |previous|. For example, 120 against 100
        /// gives 0.2, and 80 against -100 gives 180 / 100 = 1.8. A zero on either side gives NaN.
        /// The colour is the theme's resolved band colour.
        /// </summary>
        public static IndicatorData GetIndicatorData(IDataTableResult widgetData, DashboardTheme theme, int row, int colIndex, int prevColIndex, bool positiveIsRed)
        {
            double[] valueColumn = DataTableResultHelper.GetValuesForColumnAtIndex(widgetData, colIndex);
            double[] prevValueColumn = DataTableResultHelper.GetValuesForColumnAtIndex(widgetData, prevColIndex);

            // Returns null when either column cannot be read or the value column has no rows.
            if (valueColumn == null || prevValueColumn == null || valueColumn.Length == 0)
            {
                return null;
            }

            double currentValue = valueColumn[row];
            double prevValue = prevValueColumn[row];
            double variation = (prevValue == 0 || currentValue == 0 ? double.NaN : (currentValue - prevValue) / Math.Abs(prevValue));

            GaugeShape shape = GetShape(currentValue, prevValue);
            DashboardBandColorType colorRange = GetBandColor(currentValue, prevValue, positiveIsRed);

            IndicatorData indicatorData = new IndicatorData()
            {
                valueColor = theme.ResolveNativeColor(VisualizationHelper.ResolveBandColor(colorRange, theme)),
                value = currentValue,
                prevValue = prevValue,
                variation = variation,
                shape = shape
            };
            return indicatorData;
        }

        /// <summary>
        /// Builds two lines, previous and then current, only for IndicatorData objects. Both use
        /// the number spec of column 2, the value column in the three-column layout.
        /// </summary>
        protected override CPList ExtractToolTipInfo(object tooltipsObject)
        {
            CPList items = new CPList();
            if (tooltipsObject is IndicatorData)
            {
                IndicatorData data = (IndicatorData)tooltipsObject;

                NumberFormattingSpec spec = DataTableResultHelper.ResolveNumberSpec(DataTableResultHelper.GetColumnAtIndex(WidgetWrapper.Data, 2));
                items.Add(new TooltipPopupItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorVisualizationPreviousValue), GetFormattedValue(data.prevValue, spec), null, null));
                items.Add(new TooltipPopupItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorVisualizationCurrentValue), GetFormattedValue(data.value, spec), null, null));
            }

            return items;
        }

        /// <summary>
        /// Returns the row label, which only the three-column path sets. Other objects give null.
        /// </summary>
        protected override String GetTooltipTitle(object tooltipsObject)
        {
            if (tooltipsObject is IndicatorData)
            {
                return ((IndicatorData)tooltipsObject).title;
            }

            return null;
        }

        /// <summary>
        /// Non-IndicatorData objects map to -1.
        /// </summary>
        protected override int GetRowIndex(object tooltipsObject)
        {
            if (tooltipsObject is IndicatorData)
            {
                return ((IndicatorData)tooltipsObject).rowIndex;
            }

            return -1;
        }

        /// <summary>
        /// Column 0 is the label column in the three-column layout, the same column that supplies
        /// each title.
        /// </summary>
        protected override int GetLabelColumnIndex()
        {
            return 0;
        }

        protected override CPPopupPosition ToolTipPreferredPopupLocation()
        {
            return CPPopupPosition.AtTop;
        }

        /// <summary>
        /// The cast throws InvalidCastException for any other cell type. Adorners are anchored at
        /// the cell's centre, so a cell at (10, 40) sized 100 by 60 anchors at (60, 70).
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
            IndicatorCell _ = (IndicatorCell)cell;
            Point point = new Point(cell.CurrentX + cell.CurrentWidth / 2, cell.CurrentY + cell.CurrentHeight / 2);
            CreateAndDisplayAdorners(cell.Data, point.X, point.Y, true);

            // A click is raised only when a widget-click handler is set, using the row index
            // stored in the cell's IndicatorData.
            if (WidgetClickedBlock != null)
            {
                int rowIndex = GetRowIndex(cell.Data);
                int labelColumnIndex = GetLabelColumnIndex();
                WidgetClicked(rowIndex, labelColumnIndex);
            }
        }

        /// <summary>
        /// Returning null gives indicator cells no overflow items.
        /// </summary>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        /// <summary>
        /// Returns early if any link from the wrapper to the table's columns is null. Otherwise it
        /// formats from the value column, applies the theme and lets the cell set its item,
        /// animating only on first load.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase cell)
        {
            if (WidgetWrapper == null || WidgetWrapper.Data == null || WidgetWrapper.Data.Table == null || WidgetWrapper.Data.Table.Columns == null)
            {
                return;
            }

            IndicatorCell theCell = (IndicatorCell)cell;
            ApplyIndicatorFormatting(theCell.Indicator, DataTableResultHelper.GetColumnAtIndex(WidgetWrapper.Data, 2));
            ApplyTheme(theCell.Indicator, Theme, true);
            theCell.SetItem(Theme, !WidgetWrapper.AlreadyLoaded, VisualizationAnimationDuration, SkipRender);
        }

		/// <summary>
		/// In the animated path, value and previous value are zeroed first and the targets are set
		/// inside the animation block, so the numbers animate up from zero. Variation is not reset
		/// beforehand. The other path assigns the values and redraws immediately with
		/// Update(false).
		/// </summary>
		internal static void UpdateIndicator(RPIndicator indicator, IndicatorData data, bool animate, float animationDuration)
        {
            indicator.ValueColor = data.valueColor;
            indicator.Shape = data.shape;
            indicator.NoticeTextFirstLine = data.noticeTextFirstLine;
            indicator.NoticeTextSecondLine = data.noticeTextSecondLine;
            indicator.NoDataText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoData);
            if (animate)
            {
                indicator.Value = 0;
                indicator.PrevValue = 0;
                indicator.Animate(delegate
                {
                    indicator.Value = data.value;
                    indicator.PrevValue = data.prevValue;
                    indicator.Variation = data.variation;
                }, animationDuration);
            }
            else
            {
                indicator.Value = data.value;
                indicator.PrevValue = data.prevValue;
                indicator.Variation = data.variation;
                indicator.Update(false);
            }
        }

        /// <summary>
        /// Picks a localized period description from the data spec's indicator type. It returns
        /// null when there is no wrapper or for any type not listed, and the cast throws if the
        /// spec is of another class.
        /// </summary>
        protected virtual String GetNoticeTextFirstLine()
        {
            if (WidgetWrapper == null)
            {
                return null;
            }
            IndicatorVisualizationDataSpec spec = (IndicatorVisualizationDataSpec)WidgetWrapper.Widget.VisualizationDataSpec;
            switch (spec.IndicatorType)
            {
                case DashboardIndicatorVisualizationType.MonthToDatePreviousMonth: return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorNoticeMonthToDatePreviousMonth);
                case DashboardIndicatorVisualizationType.MonthToDatePreviousYear: return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorNoticeMonthToDatePreviousYear);
                case DashboardIndicatorVisualizationType.YearToDatePreviousYear: return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorNoticeYearToDatePreviousYear);
                case DashboardIndicatorVisualizationType.QuarterToDatePreviousQuarter: return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorNoticeQuarterToDatePreviousQuarter);
                case DashboardIndicatorVisualizationType.QuarterToDatePreviousYear: return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorNoticeQuarterToDatePreviousYear);
                case DashboardIndicatorVisualizationType.LastYears: return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorNoticeLastYears);
                case DashboardIndicatorVisualizationType.LastQuarters: return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorNoticeLastQuarters);
                case DashboardIndicatorVisualizationType.LastMonths: return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorNoticeLastMonths);
                case DashboardIndicatorVisualizationType.LastDays: return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorNoticeLastDays);
                default: return null;
            }
        }

        /// <summary>
        /// Virtual so a subclass can add a second notice line. Here it is always null.
        /// </summary>
        protected virtual String GetNoticeTextSecondLine()
        {
            return null;
        }

        /// <summary>
        /// A zero on either side gives no shape, the same condition that makes variation NaN.
        /// Because comparisons involving NaN are false, a NaN value against a non-zero one falls
        /// through to the dash, as do equal values.
        /// </summary>
        private static GaugeShape GetShape(double currentValue, double prevValue)
        {
            if (currentValue == 0 || prevValue == 0)
            {
                return GaugeShape.IndicatorNoShape;
            }
            else if (currentValue > prevValue)
            {
                return GaugeShape.IndicatorPointUp;
            }
            else if (currentValue < prevValue)
            {
                return GaugeShape.IndicatorPointDown;
            }
            return GaugeShape.IndicatorDash;
        }

        /// <summary>
        /// Equal values count as a rise, so 100 against 100 gives green unless positiveIsRed is
        /// set. A NaN previous value gives the rise colour unless the current value is also NaN,
        /// and a NaN current value alone gives the fall colour.
        /// </summary>
        private static DashboardBandColorType GetBandColor(double currentValue, double prevValue, bool positiveIsRed)
        {
            DashboardBandColorType high = positiveIsRed ? DashboardBandColorType.Red : DashboardBandColorType.Green;
            DashboardBandColorType low = positiveIsRed ? DashboardBandColorType.Green : DashboardBandColorType.Red;

            if (double.IsNaN(prevValue))
            {
                return double.IsNaN(currentValue) ? low : high;
            }

            if (double.IsNaN(currentValue))
            {
                return low;
            }

            return (currentValue >= prevValue) ? high : low;
        }
    }

    /// <summary>
    /// Snapshot for one indicator, used both as a grid item and as a tooltip object. Title and
    /// rowIndex are set only in the three-column layout, and variation holds a fraction, not a
    /// percentage.
    /// </summary>
    public class IndicatorData
    {
        public String title;
        public Color valueColor;
        public String noticeTextFirstLine;
        public String noticeTextSecondLine;
        public double value;
        public double prevValue;
        public double variation;
        public GaugeShape shape;
        public int rowIndex;
    }
}
