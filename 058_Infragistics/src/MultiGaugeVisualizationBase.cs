/*
 * Draws one gauge row per data row in a scrolling grid, each row a bullet-graph or linear-gauge
 * cell, with up to three coloured band markers and value labels in a strip beneath the rows.
 * ReloadData works out the label, value and target columns and a min/max scale shared by all rows.
 * It builds a list of BulletGraphData, hands it to the grid through the data source helper, then
 * triggers SizeChanged. The grid calls back through the cell setup delegate: CellDataSet pushes
 * the shared scale and format into each cell, and CellClicked stores the tap point that the
 * tooltip overrides later read. SizeChanged lays out the band strip from _range, _formattingSpec
 * and _hasData, so it only draws bands after a successful reload and ToggleNoData(true).
 */
using System.Linq;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{
    /// <summary>
    /// Acts as the grid column's cell setup delegate, so the grid calls CellDataSet, CellClicked
    /// and CellResolveOverflowItems on this instance for every cell.
    /// </summary>
    public class MultiGaugeVisualizationBase : InteractiveVisualization, CPGridViewCellSetupDelegate
    {
        /// <summary>
        /// Scale shared by every row: the value column's min and max from ReloadData, possibly
        /// replaced by Settings.Minimum/Maximum. It stays null until the first reload reaches
        /// FindMinMax, and SizeChanged checks for that.
        /// </summary>
        private MinMaxRange _range;

        /// <summary>
        /// Width of each band marker, scaled for density. It is used to size the marker, and half
        /// of it is subtracted so a marker is centred on its scale position.
        /// </summary>
        public static double BAND_INDICATOR_WIDTH
        {
            get
            {
                return NativeUIUtility.Utility().Densify(2d);
            }
        }

        private CPGridView _grid = null;
        private CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;
        /// <summary>
        /// Upper and lower clamp for the grid row height, in density-scaled units.
        /// </summary>
        private double _maxHeight;
        private double _minHeight;
        /// <summary>
        /// Divisor for the row height. With h = 400 the first guess is 400 / 8 = 50 per row, which
        /// is then clamped into [_minHeight, _maxHeight].
        /// </summary>
        private double _numberOfRowsInView;
        /// <summary>
        /// Column indexes into the result table. -1 means the column is absent, and each use checks
        /// for that.
        /// </summary>
        private int _valueColumnIndex;
        private int _targetColumnIndex;
        private int _labelColumnIndex;
        /// <summary>
        /// Only ToggleNoData changes this. SizeChanged lays out the band strip only while it is
        /// true.
        /// </summary>
        private bool _hasData;
        private NumberFormattingSpec _formattingSpec;
        private VisualizationType _visualizationType;
        /// <summary>
        /// Value point of the last clicked cell, in this view's coordinates. GetTooltipOriginPoint
        /// returns it instead of the x/y it is given.
        /// </summary>
        private NativePoint _lastPointClicked;

        protected FormattingSpec ValueFormattingSpec;

        /// <summary>
        /// Prefers the widget's current settings and falls back to the initial settings. It returns
        /// null when neither is a GaugeVisualizationSettings.
        /// </summary>
        public virtual GaugeVisualizationSettings Settings
        {
            get
            {
                if (WidgetWrapper.Widget.VisualizationSettings is GaugeVisualizationSettings)
                {
                    return (GaugeVisualizationSettings)WidgetWrapper.Widget.VisualizationSettings;
                }
                else if (WidgetWrapper.InitialVisualizationSettings is GaugeVisualizationSettings)
                {
                    return (GaugeVisualizationSettings)WidgetWrapper.InitialVisualizationSettings;
                }
                return null;
            }
        }

        /// <summary>
        /// Label and marker pairs are coloured from GaugeBands[0] (thirds), [1] (second) and [2]
        /// (firsts) by StyleFooterLabels.
        /// </summary>
        private CPLabel _firstsBandLabel;
        private CPLabel _secondBandLabel;
        private CPLabel _thirdsBandLabel;

        private CPView _firstsBandIndicator;
        private CPView _secondBandIndicator;
        private CPView _thirdsBandIndicator;

        public override bool SupportsScrollbarPadding
        {
            get
            {
                return true;
            }
        }

        public MultiGaugeVisualizationBase(string contextId, VisualizationType vizType)
            : base(contextId)
        {
            _visualizationType = vizType;

            // Any type other than the two gauge types is coerced to BulletGraph, so the cell
            // factory only ever sees those two values.
            if (_visualizationType != VisualizationType.BulletGraph && _visualizationType != VisualizationType.LinearGauge)
            {
                _visualizationType = VisualizationType.BulletGraph;
            }

            _grid = new CPGridView(ContextId);
            _grid.HeaderHeight = 0;
            UIUtility.SetAccessibilityName(_grid, "GaugeVisualization");

            _grid.SelectionType = CPGridViewSelectionType.Cell;
            _grid.RowSeparatorHeight = 0;
            _grid.AlwaysBounceVertical = false;
            _grid.SetScrollbarsAlwaysVisible(false, true);

            _maxHeight = NativeUIUtility.Utility().Densify(70);
            _minHeight = NativeUIUtility.Utility().Densify(50);

            _numberOfRowsInView = 8;

            // The helper gets one column whose factory lambda reads _visualizationType and
            // _formattingSpec when each cell is created, not now. Cells built after a reload
            // therefore get the number format resolved by ReloadData.
            _dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(ContextId, new CPGridViewColumnDefinition(ContextId, this, new CreateNewCellBlock((identifier) =>
            {
                if (_visualizationType == VisualizationType.BulletGraph)
                {
                    return new MultiGaugeBulletGraphCell(ContextId, identifier, Theme, _formattingSpec);
                }
                else if (_visualizationType == VisualizationType.LinearGauge)
                {
                    return new MultiGaugeLinearGaugeCell(ContextId, identifier, Theme, _formattingSpec);
                }

                // by default we use a bullet graph cell
                return new MultiGaugeBulletGraphCell(ContextId, identifier, Theme, _formattingSpec);
            })), 1);

            this.AddSubview(_grid);

            _firstsBandIndicator = new CPView(ContextId);
            this.AddSubview(_firstsBandIndicator);

            _firstsBandLabel = new CPLabel(ContextId);
            this.AddSubview(_firstsBandLabel);

            _secondBandIndicator = new CPView(ContextId);
            this.AddSubview(_secondBandIndicator);

            _secondBandLabel = new CPLabel(ContextId);
            this.AddSubview(_secondBandLabel);

            _thirdsBandIndicator = new CPView(ContextId);
            this.AddSubview(_thirdsBandIndicator);

            _thirdsBandLabel = new CPLabel(ContextId);
            this.AddSubview(_thirdsBandLabel);
        }

        /// <summary>
        /// Converts the cell's value point from cell coordinates into this view's coordinates with
        /// WPF TranslatePoint. It stores the point for the tooltip origin, shows the adorners for
        /// the cell's data there, and reports the click with the table row index and label column.
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
            NativePoint cellPoint = ((MultiGaugeCellBase)cell).GetValuePoint();

            Point cellPosition = cell.TranslatePoint(new Point(cellPoint.X, cellPoint.Y), this);
            _lastPointClicked = new NativePoint((float)cellPosition.X, (float)cellPosition.Y);

            CreateAndDisplayAdorners(cell.Data, cellPosition.X, cellPosition.Y, true);

            if (WidgetClickedBlock != null)
            {
                int rowIndex = GetRowIndex(cell.Data);
                int labelIndex = GetLabelColumnIndex();
                WidgetClicked(rowIndex, labelIndex);
            }
        }

        /// <summary>
        /// Called by the grid whenever a cell gets its data. Every cell receives the same _range,
        /// so all rows are drawn on one scale. The final flag is true only while
        /// WidgetWrapper.AlreadyLoaded is false.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase cell)
        {
            ((MultiGaugeCellBase)cell).SetItem(_range, Settings, Theme, _formattingSpec, !WidgetWrapper.AlreadyLoaded);
        }

        /// <summary>
        /// Gauge cells offer no overflow items.
        /// </summary>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        /// <summary>
        /// Uses the column's own number formatting, or the default number spec when the column has
        /// none. It turns on the grouping separator before formatting with precision.
        /// </summary>
        protected string GetFormattedValueFromColumn(double value, int columnIndex)
        {
            TableColumn tableColumn = this.WidgetWrapper.Data.Table.GetColumn(columnIndex);
            NumberFormattingSpec spec = (NumberFormattingSpec)(tableColumn.Formatting == null ? DashboardModelUtils.GetDefaultFormattingSpec(DashboardDataType.Number) : tableColumn.Formatting);
            spec.ShowGroupingSeparator = true;
            return BaseVisualization.GetFormattedNumberValueWithPrecision(value, spec);
        }

        /// <summary>
        /// For BulletGraphData with a highlight, "Value" shows the highlighted amount and "Total"
        /// the full amount; otherwise there is a single "Value" line. A "Target" line follows
        /// whenever TargetValue is not the -1 sentinel, so a row whose target is exactly -1 shows
        /// none. Any other object yields an empty list.
        /// </summary>
        protected override CPList ExtractToolTipInfo(object tooltipsObject)
        {
            CPList tooltipStrings = new CPList();
            if (tooltipsObject is BulletGraphData)
            {
                BulletGraphData data = (BulletGraphData)tooltipsObject;
                string formattedStr = GetFormattedValueFromColumn(data.Value, _valueColumnIndex);

                if (data.HasHighlightedValue)
                {
                    string highlightedFormattedStr = GetFormattedValueFromColumn(data.HighlightedValue, _valueColumnIndex);
                    tooltipStrings.Add(new TooltipPopupItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Value), highlightedFormattedStr));
                    tooltipStrings.Add(new TooltipPopupItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Total), formattedStr));
                }
                else
                {
                    tooltipStrings.Add(new TooltipPopupItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Value), formattedStr));
                }


                if (data.TargetValue != -1)
                {
                    formattedStr = GetFormattedValueFromColumn(data.TargetValue, _targetColumnIndex);
                    tooltipStrings.Add(new TooltipPopupItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Target), formattedStr));
                }
            }
            return tooltipStrings;
        }

        /// <summary>
        /// Ignores x and y and reuses the point CellClicked recorded, so the tooltip anchors on the
        /// value point of the clicked cell.
        /// </summary>
        protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y)
        {
            return _lastPointClicked;
        }

        protected override int GetLabelColumnIndex()
        {
            return _labelColumnIndex;
        }

        /// <summary>
        /// The RowIndex stored on the data is the table row, not the grid position. Non-gauge
        /// objects map to -1.
        /// </summary>
        protected override int GetRowIndex(object tooltipsObject)
        {
            if (tooltipsObject is BulletGraphData)
            {
                return ((BulletGraphData)tooltipsObject).RowIndex;
            }

            return -1;
        }

        /// <summary>
        /// The title is the formatted text from the label column, or null if ReloadData found no
        /// label column for the row.
        /// </summary>
        protected override string GetTooltipTitle(object tooltipsObject)
        {
            if (tooltipsObject is BulletGraphData)
            {
                return ((BulletGraphData)tooltipsObject).DisplayValue;
            }
            return null;
        }

        protected override void ReloadData()
        {
            base.ReloadData();

            var data = WidgetWrapper.Data;
            var highlightedData = WidgetWrapper.HighlightedData;
            

            if (HasData())
            {
                // Linear gauge data specs use a fixed layout: column 0 is the label and column 1
                // the value. Column 2 is the target only if the spec names a target and the table
                // has more than two columns.
                var linearGaugeDataSpec = WidgetWrapper.Widget.VisualizationDataSpec as LinearGaugeVisualizationDataSpec;
                if (linearGaugeDataSpec != null)
                {
                    _labelColumnIndex = 0;
                    _valueColumnIndex = 1;
                    _targetColumnIndex = linearGaugeDataSpec.Target != null && data.Table.ColumnCount > 2 ? 2 : -1;
                }
                else
                {
                    // Other specs resolve columns by the names in Settings. An unresolved value
                    // name falls back to the first numeric column.
                    _valueColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, Settings.ValueColumnName);
                    _targetColumnIndex = Settings.TargetColumnName != null ? DataTableResultHelper.ResolveColumnIndexForFieldName(data, Settings.TargetColumnName) : -1;
                    _labelColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, Settings.LabelColumnName);

                    if (_valueColumnIndex == -1)
                    {
                        _valueColumnIndex = DataTableResultHelper.ResolveFirstNumericColumn(data);
                    }
                }

                // With no value column, valueColumn is null and control falls through to
                // ToggleNoData(false) at the end.
                TableColumn valueColumn = _valueColumnIndex != -1 ? DataTableResultHelper.GetColumnAtIndex(data, _valueColumnIndex) : null;

                if (valueColumn != null)
                {
                    CPList datasource = new CPList();

                    // Band colours and fonts are applied before the layout that SizeChanged later
                    // computes from this reload.
                    StyleFooterLabels();

                    _formattingSpec = DataTableResultHelper.ResolveNumberSpec(valueColumn);
                    // The scale spans the value column, with a flag telling FindMinMax whether the
                    // table has a totals row.
                    _range = DataTableResultHelper.FindMinMax(data, _valueColumnIndex, data.Table.HasTotalsRow());

                    if (highlightedData != null)
                    {
                        // Highlighted data can only lower the minimum, never raise the maximum.
                        // For example, a data min of 10 and a highlighted min of 3 give a scale
                        // starting at 3.
                        MinMaxRange totalHighlightRange = DataTableResultHelper.FindMinMax(highlightedData, _valueColumnIndex, data.Table.HasTotalsRow());
                        _range.Min = totalHighlightRange.Min < _range.Min ? totalHighlightRange.Min : _range.Min;
                    }

                    // The double.MaxValue/double.MinValue pair marks an empty range. This test
                    // runs before the Settings overrides, so explicit bounds do not bring back a
                    // table without numeric values.
                    if (_range.Min == double.MaxValue && _range.Max == double.MinValue)
                    {
                        ToggleNoData(false);
                        return;
                    }

                    // Explicit bounds from Settings are applied last, so they override both the
                    // data range and the highlight widening.
                    if (Settings.Minimum != null && !NativeDataLayerUtility.IsNullDouble(Settings.Minimum.Value))
                    {
                        _range.Min = NativeDataLayerUtility.UnwrapDouble(Settings.Minimum.Value);
                    }

                    if (Settings.Maximum != null && !NativeDataLayerUtility.IsNullDouble(Settings.Maximum.Value))
                    {
                        _range.Max = NativeDataLayerUtility.UnwrapDouble(Settings.Maximum.Value);
                    }

                    int colCount = DataTableResultHelper.GetColumnCount(data);
                    // Without a named label column, the first column other than the value column
                    // is used. With the value in column 0, the label becomes column 1. In a
                    // one-column table it stays -1 and rows get no DisplayValue.
                    if (_labelColumnIndex == -1)
                    {
                        for (int i = 0; i < colCount; i++)
                        {
                            if (i != _valueColumnIndex)
                            {
                                _labelColumnIndex = i;
                                break;
                            }
                        }
                    }

                    // Builds one entry per table row. A row whose value cell is not a double is
                    // skipped, so grid positions can fall behind RowIndex. For example, if row 1
                    // is skipped, table row 2 sits at grid position 1 but keeps RowIndex 2.
                    int count = DataTableResultHelper.GetRowCount(data);
                    for (int i = 0; i < count; i++)
                    {
                        BulletGraphData dataForThisIndex = new BulletGraphData();
                        dataForThisIndex.RowIndex = i;

                        if (_valueColumnIndex != -1)
                        {
                            object value = DataTableResultHelper.GetCellValue(data, i, _valueColumnIndex);

                            if (!(value is double))
                            {
                                continue;
                            }

                            dataForThisIndex.Value = (double)value;
                            dataForThisIndex.FormattedValue = DataTableResultHelper.GetCellFormattedValue(data, i, _valueColumnIndex);

                            // The highlighted value is read from the same row index i of the
                            // highlighted table, on the value column.
                            if (highlightedData != null)
                            {
                                dataForThisIndex.HasHighlightedValue = true;
                                dataForThisIndex.HighlightedValue = DataTableResultHelper.ResolveValue(highlightedData, i, _valueColumnIndex);
                            }
                        }

                        // Targets are read only for bullet graphs; linear gauge rows always get
                        // -1. A non-double target also becomes -1, but its formatted text is still
                        // stored.
                        if (_targetColumnIndex != -1 && _visualizationType == VisualizationType.BulletGraph)
                        {
                            object targetValue = DataTableResultHelper.GetCellValue(data, i, _targetColumnIndex);

                            if (targetValue is double)
                            {
                                dataForThisIndex.TargetValue = (double)targetValue;
                            }
                            else
                            {
                                dataForThisIndex.TargetValue = -1;
                            }

                            dataForThisIndex.TargetFormattedValue = DataTableResultHelper.GetCellFormattedValue(data, i, _targetColumnIndex);
                        }
                        else
                        {
                            dataForThisIndex.TargetValue = -1;
                        }

                        if (_labelColumnIndex != -1)
                        {
                            dataForThisIndex.DisplayValue = DataTableResultHelper.GetCellFormattedValue(data, i, _labelColumnIndex);
                        }

                        datasource.Add(dataForThisIndex);
                    }

                    // The grid is rebound and reloaded first. TriggerSizeChanged then relays out
                    // the band strip against the new _range and row count. The return skips the
                    // ToggleNoData(false) below.
                    _dsh.Data = datasource;
                    _grid.SetDataSource(_dsh);
                    _grid.UpdateData(true);

                    TriggerSizeChanged();

                    return;
                }
            }

            ToggleNoData(false);
        }

        /// <summary>
        /// Empties the grid's data source and refreshes it. The hard flag makes no difference here.
        /// </summary>
        public override void ResetVisualization(bool hard)
        {
            _dsh.Data = null;
            _dsh.InvalidateData();
            _grid.UpdateData(true);
        }

        /// <summary>
        /// Sizes the grid rows and places the band strip under them. With fewer than three bands,
        /// no range or no data, it only hides the six band views.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double indicatorsHeight = 0;

            if (WidgetWrapper != null
                && Settings != null
                && Settings.GaugeBands != null
                && Settings.GaugeBands.Count > 2
                && _range != null
                && _hasData)
            {

                ToggleIndicatorViews(true);
                
                // determine the position of labels
                MinMaxRange thirdRange = DataTableResultHelper.ResolveRangeForBand(Settings.GaugeBands[0], _range, _range);
                MinMaxRange secondRange = DataTableResultHelper.ResolveRangeForBand(Settings.GaugeBands[1], new MinMaxRange(_range.Min, thirdRange.Min), _range);

                string thirdLabel = ChartsUtility.LabelForValue(thirdRange.Max, _formattingSpec.MKFormat,
                    VisualizationHelper.ResolveNegativeFormatType(_formattingSpec.NegativeFormat),
                    VisualizationHelper.ResolveFormattingType(_formattingSpec.FormatType),
                    _formattingSpec.DecimalDigits,
                    _formattingSpec.ShowGroupingSeparator,
                    _formattingSpec.CurrencySymbol,
                    _formattingSpec.Locale);

                string secondLabel = ChartsUtility.LabelForValue(secondRange.Max, _formattingSpec.MKFormat,
                    VisualizationHelper.ResolveNegativeFormatType(_formattingSpec.NegativeFormat),
                    VisualizationHelper.ResolveFormattingType(_formattingSpec.FormatType),
                    _formattingSpec.DecimalDigits,
                    _formattingSpec.ShowGroupingSeparator,
                    _formattingSpec.CurrencySymbol,
                    _formattingSpec.Locale);

                string firstLabel = ChartsUtility.LabelForValue(secondRange.Min, _formattingSpec.MKFormat,
                    VisualizationHelper.ResolveNegativeFormatType(_formattingSpec.NegativeFormat),
                    VisualizationHelper.ResolveFormattingType(_formattingSpec.FormatType),
                    _formattingSpec.DecimalDigits,
                    _formattingSpec.ShowGroupingSeparator,
                    _formattingSpec.CurrencySymbol,
                    _formattingSpec.Locale);                    

                _thirdsBandLabel.SetText(thirdLabel);
                _secondBandLabel.SetText(secondLabel);
                _firstsBandLabel.SetText(firstLabel);

                _thirdsBandLabel.CalculateSizeToFit();

                // For textHeight 20: padding = (int)7.0 = 7, indicatorHeight = 20 + 14 = 34, and
                // the strip height is indicatorsHeight = 34 + 7 = 41.
                double textHeight = _thirdsBandLabel.GetCalculatedHeight();
                double padding = (int)(textHeight * 0.35);
                double indicatorHeight = (int)(textHeight + padding * 2);

                indicatorsHeight = indicatorHeight + padding;

                // resize the grid
                // we show no more than 8 rows at a time
                _grid.RowHeight = System.Math.Max(_minHeight, System.Math.Min(h / _numberOfRowsInView, _maxHeight));

                // Reads _dsh.Data.Count, which relies on _hasData being true only after ReloadData
                // has set the data source.
                double rowsHeight = _grid.RowHeight * _dsh.Data.Count;
                double viewableHeight = h - indicatorHeight;
                // When every row plus the strip fits, the strip sits just below the last row.
                // Otherwise it is pinned to the bottom at h minus the indicator height.
                if (rowsHeight + indicatorsHeight < h)
                {
                    viewableHeight = rowsHeight + padding;
                }

                // The grid is inset 20 density units from the left, and its height excludes the
                // band strip.
                double minLabelWidth = (int)(20 * NativeUtility.Utility().GetScreenDensity());
                MeasureView(_grid, minLabelWidth, 0, w - minLabelWidth, h - indicatorsHeight);

                // From here w is the scale width minus scrollbar padding, so marker positions map
                // onto the area the rows draw in.
                w = w - CurrentTheme.ScrollbarPadding;

                // set the indicator view positions; a range with Min equal to Max places them at the start
                double rangeSpan = _range.Max - _range.Min;
                // Position = (value - min) / span * w. For a scale of 0..100, w = 300 and
                // secondRange.Min = 40, that gives 120, before the density offset below.
                double secondIndicatorPosition = rangeSpan != 0 ? (int)(((secondRange.Min - _range.Min) / rangeSpan) * w) : 0;

                // anti-aliasing fix
                secondIndicatorPosition += (int)(12 * NativeUtility.Utility().GetScreenDensity());

                double thirdIndicatorPosition = rangeSpan != 0 ? (int)(((thirdRange.Min - _range.Min) / rangeSpan) * w) : 0;

                // anti-aliasing fix
                thirdIndicatorPosition += (int)(4 * NativeUtility.Utility().GetScreenDensity());

                // The top band's marker is pinned at the right end of the scale.
                double scaleMaxEdge = w - BAND_INDICATOR_WIDTH;

                // anti-aliasing fix
                scaleMaxEdge -= (int)(2 * NativeUtility.Utility().GetScreenDensity());

                // set the label views and indicateors
                // measure first the preview because we need the sizes
                _thirdsBandLabel.CalculateSizeToFit();
                _secondBandLabel.CalculateSizeToFit();
                _firstsBandLabel.CalculateSizeToFit();

                double disabledOpacity = CurrentTheme.DisabledOpacity;

                // measure the third's band label
                bool shouldHideThirdTextMax =
                    _thirdsBandLabel.GetCalculatedWidth() + 2 * padding >= scaleMaxEdge - thirdIndicatorPosition;

                // The top-band label is right-aligned, ending one padding before the right-edge
                // marker.
                double thirdIndicatorLabelPosition = scaleMaxEdge - _thirdsBandLabel.GetCalculatedWidth() - padding;

                MeasureView(_thirdsBandLabel, thirdIndicatorLabelPosition, viewableHeight + padding, _thirdsBandLabel.GetCalculatedWidth(), textHeight);

                MeasureView(_thirdsBandIndicator, scaleMaxEdge, viewableHeight, BAND_INDICATOR_WIDTH, indicatorHeight);

                double thirdOpacity = shouldHideThirdTextMax ? disabledOpacity : 1;

                // measure the second band stuf.
                double secondWidthWithPadding = _secondBandLabel.GetCalculatedWidth() + padding * 2;
                double firstWidthWithPadding = _firstsBandLabel.GetCalculatedWidth() + padding * 2;

                double secondLabelOpacity = 1;

                // By default, each label sits to the left of its marker: the middle label before
                // the band-0 start marker and the bottom label before the band-1 start marker.
                double secondTextPosition = thirdIndicatorPosition - secondWidthWithPadding;
                double firstTextPosition = secondIndicatorPosition - firstWidthWithPadding;

                // The bottom label fits on the left only if its left edge does not go below x = 0.
                bool firstLabelOfFirstBandHasEnoughSpace = firstTextPosition >= 0;
                bool shouldHideSecondLabelOfFirstBandMin = false;

                // Top label too wide: a bottom label that cannot fit on the left is moved right of
                // its marker if it then ends before the top label starts. Otherwise the bottom
                // label is hidden.
                if (shouldHideThirdTextMax)
                {
                    // the third band text doesn't fit so we position the second/first text and check
                    // if the second text fits, then we hide it
                    if (!firstLabelOfFirstBandHasEnoughSpace)
                    {
                        // the second text doesn't fit before the second indicator, then position after it
                        if ((secondIndicatorPosition + firstWidthWithPadding) < thirdIndicatorLabelPosition)
                        {
                            firstTextPosition = secondIndicatorPosition + BAND_INDICATOR_WIDTH + padding;
                        }
                        else
                        {
                            // widget size is too small to show the first text so we hide it
                            shouldHideSecondLabelOfFirstBandMin = true;
                        }
                    }
                }
                else
                {
                    // Bottom label fits on the left: the flag records whether the middle label
                    // would collide if placed right of the band-1 marker, before the band-0
                    // marker.
                    if (firstLabelOfFirstBandHasEnoughSpace)
                    {
                        // the second text still fits before the second indicator, so we hide it
                        shouldHideSecondLabelOfFirstBandMin = (secondIndicatorPosition + BAND_INDICATOR_WIDTH +
                            padding + secondWidthWithPadding) >= thirdIndicatorPosition;

                        if (shouldHideSecondLabelOfFirstBandMin)
                        {
                            // if the second indicator is the third text, but there's space before the third text
                            // then we position the second text before the third text widget
                            if (thirdIndicatorPosition + secondWidthWithPadding < thirdIndicatorLabelPosition)
                            {
                                secondTextPosition = thirdIndicatorPosition + BAND_INDICATOR_WIDTH + padding;
                                shouldHideSecondLabelOfFirstBandMin = false;
                            }
                            else
                            {
                                // if not we dim the labels/indicators
                                secondLabelOpacity = disabledOpacity;
                            }
                        }
                    }
                    else
                    {
                        // the first text doesn't fit in the scale width. we position after the secondIndicatorPosition
                        firstTextPosition = secondIndicatorPosition + BAND_INDICATOR_WIDTH + padding;
                        shouldHideSecondLabelOfFirstBandMin = (firstTextPosition + firstWidthWithPadding) >= secondTextPosition;

                        if (shouldHideSecondLabelOfFirstBandMin)
                        {
                            // there's space before the third indicator, so we position the first text before the third text
                            // showing the first text and first indicator
                            if ((thirdIndicatorPosition + secondWidthWithPadding) < thirdIndicatorLabelPosition)
                            {
                                secondTextPosition = thirdIndicatorPosition + BAND_INDICATOR_WIDTH + padding;
                                shouldHideSecondLabelOfFirstBandMin = firstTextPosition + firstWidthWithPadding > thirdIndicatorPosition;
                            }
                            else
                            {
                                // we show the first label AND width indicator dimm
                                secondLabelOpacity = disabledOpacity;
                            }
                        }
                    }
                }

                // The middle label's visibility depends only on whether the top label fitted, not
                // on the bottom-label checks.
                _secondBandLabel.IsHidden = shouldHideThirdTextMax;

                MeasureView(_secondBandLabel, secondTextPosition, viewableHeight + padding, _secondBandLabel.GetCalculatedWidth(), textHeight);

                // The marker at the band-0 start is centred on its position and dimmed when the
                // top label did not fit.
                MeasureView(_secondBandIndicator, thirdIndicatorPosition - (BAND_INDICATOR_WIDTH / 2), viewableHeight, BAND_INDICATOR_WIDTH, indicatorHeight, thirdOpacity);

                _firstsBandLabel.IsHidden = shouldHideSecondLabelOfFirstBandMin;

                MeasureView(_firstsBandLabel, firstTextPosition, viewableHeight + padding, _firstsBandLabel.GetCalculatedWidth(), textHeight);

                // The marker at the band-1 start is centred on its position and takes the dimming
                // chosen for the bottom and middle labels.
                MeasureView(_firstsBandIndicator, secondIndicatorPosition - (BAND_INDICATOR_WIDTH / 2), viewableHeight, BAND_INDICATOR_WIDTH, indicatorHeight, secondLabelOpacity);
                
                return;
            }

            ToggleIndicatorViews(false);
        }

        /// <summary>
        /// Besides the base behaviour, it hides the grid when there is no data and records the flag
        /// that gates the band strip in SizeChanged.
        /// </summary>
        protected override void ToggleNoData(bool hasData)
        {
            base.ToggleNoData(hasData);

            _grid.IsHidden = !hasData;
            _hasData = hasData;
        }

        /// <summary>
        /// Tooltips open at an absolute position to the right.
        /// </summary>
        protected override CPPopupPosition ToolTipPreferredPopupLocation()
        {
            return CPPopupPosition.AbsolutePositionRight;
        }

        /// <summary>
        /// Colours each marker and label pair from its band, using the same band-to-view pairing as
        /// SizeChanged, and sets the secondary font. It does nothing with fewer than three bands.
        /// </summary>
        private void StyleFooterLabels()
        {
            if (Settings.GaugeBands != null && Settings.GaugeBands.Count > 2)
            {
                int thirdColor = VisualizationHelper.ResolveBandColor(Settings.GaugeBands[0].Color, Theme);
                _thirdsBandIndicator.SetBackgroundColor(ColorUtility.ConvertToNative(thirdColor));
                _thirdsBandLabel.SetTextColor(ColorUtility.ConvertToNative(thirdColor));
                _thirdsBandLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);

                int secondColor = VisualizationHelper.ResolveBandColor(Settings.GaugeBands[1].Color, Theme);
                _secondBandIndicator.SetBackgroundColor(ColorUtility.ConvertToNative(secondColor));
                _secondBandLabel.SetTextColor(ColorUtility.ConvertToNative(secondColor));
                _secondBandLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);

                int firstColor = VisualizationHelper.ResolveBandColor(Settings.GaugeBands[2].Color, Theme);
                _firstsBandIndicator.SetBackgroundColor(ColorUtility.ConvertToNative(firstColor));
                _firstsBandLabel.SetTextColor(ColorUtility.ConvertToNative(firstColor));
                _firstsBandLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            }
        }

        /// <summary>
        /// Shows or hides all three markers and labels together.
        /// </summary>
        private void ToggleIndicatorViews(bool show)
        {
            _firstsBandIndicator.IsHidden = !show;
            _secondBandIndicator.IsHidden = !show;
            _thirdsBandIndicator.IsHidden = !show;

            _firstsBandLabel.IsHidden = !show;
            _secondBandLabel.IsHidden = !show;
            _thirdsBandLabel.IsHidden = !show;
        }
    }
}
