/*
 * Turns a data table into a scrolling list of bullet graphs, one grid row per usable data row,
 * with a footer that marks band boundaries under the list. ReloadData picks the label, value and
 * target columns, computes the value range, builds BulletGraphData items and hands them to the
 * grid. As the grid's cell setup delegate, CellDataSet then gives each BulletGraphCell the shared
 * range, settings, theme and number format. SizeChanged sizes the rows and places the three band
 * markers and labels. The tooltip and click handlers read the row's BulletGraphData back.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System;

namespace Infragistics
{
    public class BulletGraphVisualization : BaseVisualization, CPGridViewCellSetupDelegate
    {
        /// <summary>
        /// Width of each footer band marker and of the band line inside each cell's gauge; it is
        /// recomputed on every read.
        /// </summary>
        public static double BAND_INDICATOR_WIDTH => NativeUIUtility.Utility().Densify(2);
        /// <summary>
        /// Value range shared by all rows. ReloadData sets it, every cell reads it, and the footer
        /// layout is skipped while it is null.
        /// </summary>
        private MinMaxRange _range;

        private CPGridView _grid;

        private CPLabel _firstBandLabel;
        private CPLabel _secondBandLabel;
        private CPLabel _thirdBandLabel;

        private CPView _firstBandIndicator;
        private CPView _secondBandIndicator;
        private CPView _thirdBandIndicator;

        private CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;

        private double _maxHeight;
        private double _minHeight;

        /// <summary>
        /// Divisor for the preferred row height: h / 10, clamped between _minHeight and _maxHeight.
        /// </summary>
        private double _numberOfRowsInView;

        private int _valueColumnIndex;
        private int _targetColumnIndex;
        private int _labelColumnIndex;
        /// <summary>
        /// When false, targets are never read and every row gets the -1 no-target marker.
        /// </summary>
        private bool _isBulletGraph;

        private NumberFormattingSpec _formattingSpec;
        /// <summary>
        /// When true, ReloadData builds the items but does not attach them to the grid, and each
        /// new cell gets the same flag for its gauge.
        /// </summary>
        public bool SkipRender = false;
        /// <summary>
        /// Set only through ToggleNoData; the footer is laid out only while it is true.
        /// </summary>
        private bool _hasData;

        /// <summary>
        /// Prefers the widget's current settings and falls back to the initial ones. It yields null
        /// when neither is a GaugeVisualizationSettings.
        /// </summary>
        public GaugeVisualizationSettings Settings
        {
            get
            {
                if (WidgetWrapper.Widget.VisualizationSettings is GaugeVisualizationSettings)
                {
                    return (GaugeVisualizationSettings)WidgetWrapper.Widget.VisualizationSettings;
                }
                else if(WidgetWrapper.InitialVisualizationSettings is GaugeVisualizationSettings)
                {
                    return (GaugeVisualizationSettings)WidgetWrapper.InitialVisualizationSettings;
                }
                return null;
            }
        }
            
        public int GetValueColumnIndex()
        {
            return _valueColumnIndex;
        }

        public int GetTargetColumnIndex()
        {
            return _targetColumnIndex;
        }

        protected override int GetLabelColumnIndex()
        {
            return _labelColumnIndex;
        }

        public override bool SupportsScrollbarPadding
        {
            get { return true; }
        }

        public BulletGraphVisualization(string contextId, bool isBullet) : base(contextId)
        {
            _isBulletGraph = isBullet;
            _grid = new CPGridView(ContextId);
            // With no header row, the grid shows only bullet rows.
            _grid.HeaderHeight = 0;
            
            UIUtility.SetAccessibilityName(_grid, "BulletGraphView");
            
            _grid.SelectionType = CPGridViewSelectionType.EntireRow;
            _grid.RowSeparatorHeight = 0;
            _grid.AlwaysBounceVertical = false;
            _grid.SetScrollbarsAlwaysVisible(false, true);
            _maxHeight = NativeUIUtility.Utility().Densify(70);
            _minHeight = NativeUIUtility.Utility().Densify(50);
            _numberOfRowsInView = 10;

            // Defines a single column whose cells are created as BulletGraphCell and are set up
            // through this object's CellDataSet.
            _dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(ContextId, new CPGridViewColumnDefinition(ContextId, cellSetupDelegate: this, createNewCellBlock: (identifier) =>
            {
                return new BulletGraphCell(ContextId, identifier, SkipRender);
            }), 1);

            AddSubview(_grid);

            // The three markers and labels are created once, shown or hidden by
            // ToggleIndicatorViews, and colored by StyleFooterLabels.
            _firstBandIndicator = new CPView(ContextId);
            AddSubview(_firstBandIndicator);

            _firstBandLabel = new CPLabel(ContextId);
            AddSubview(_firstBandLabel);

            _secondBandIndicator = new CPView(ContextId);
            AddSubview(_secondBandIndicator);

            _secondBandLabel = new CPLabel(ContextId);
            AddSubview(_secondBandLabel);

            _thirdBandIndicator = new CPView(ContextId);
            AddSubview(_thirdBandIndicator);

            _thirdBandLabel = new CPLabel(ContextId);
            AddSubview(_thirdBandLabel);
        }

        protected override void ReloadData()
        {
            base.ReloadData();

            var dataLayerResult = WidgetWrapper.Data;

            if (HasData())
            {
                // With a linear gauge spec the columns are positional: label 0, value 1, and
                // target 2, the last only when a target is set and the table has a third column.
                var linearGaugeSpec = WidgetWrapper.Widget.VisualizationDataSpec as LinearGaugeVisualizationDataSpec;
                if (linearGaugeSpec != null)
                {
                    _labelColumnIndex = 0;
                    _valueColumnIndex = 1;
                    _targetColumnIndex = (linearGaugeSpec.Target != null && dataLayerResult.Table.ColumnCount > 2)
                        ? 2
                        : -1;
                }
                else
                {
                    // Otherwise columns are found by the field names in the settings. A value
                    // field that cannot be found falls back to the first numeric column.
                    _valueColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(dataLayerResult, this.Settings.ValueColumnName);
                    _targetColumnIndex = this.Settings.TargetColumnName != null
                        ? DataTableResultHelper.ResolveColumnIndexForFieldName(dataLayerResult, this.Settings.TargetColumnName)
                        : -1;
                    _labelColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(dataLayerResult, this.Settings.LabelColumnName);
                    if (_valueColumnIndex == UIUtility.NOT_SET)
                    {
                        _valueColumnIndex = DataTableResultHelper.ResolveFirstNumericColumn(dataLayerResult);
                    }
                }

                // A value column that cannot be resolved leads to the no-data state.
                TableColumn valueColumn = _valueColumnIndex != UIUtility.NOT_SET
                        ? DataTableResultHelper.GetColumnAtIndex(dataLayerResult, _valueColumnIndex)
                        : null;

                if (valueColumn != null)
                {
                    var items = new CPList();

                    StyleFooterLabels();

                    _formattingSpec = DataTableResultHelper.ResolveNumberSpec(valueColumn);
                    // The last argument tells FindMinMax whether the table has a totals row.
                    _range = DataTableResultHelper.FindMinMax(dataLayerResult, _valueColumnIndex, dataLayerResult.Table.HasTotalsRow());

                    // A Min of double.MaxValue together with a Max of double.MinValue is treated
                    // as "no numeric value" and shows the no-data state.
                    if (_range.Min == double.MaxValue && _range.Max == double.MinValue)
                    {
                        ToggleNoData(false);
                        return;
                    }

                    // A minimum or maximum set in the settings replaces the computed bound only
                    // when it is a double and not the data layer's null value. Example: a computed
                    // range of 3 to 87 with a set minimum of 0 gives 0 to 87.
                    if (this.Settings.Minimum is double && !NativeDataLayerUtility.IsNullDouble((double)this.Settings.Minimum))
                    {
                        _range.Min = NativeDataLayerUtility.UnwrapDouble((double)this.Settings.Minimum);
                    }

                    if (this.Settings.Maximum is double && !NativeDataLayerUtility.IsNullDouble((double)this.Settings.Maximum))
                    {
                        _range.Max = NativeDataLayerUtility.UnwrapDouble((double)this.Settings.Maximum);
                    }

                    int columnCount = DataTableResultHelper.GetColumnCount(dataLayerResult);
                    // Without a label column, the first column other than the value column is
                    // used. A table with only the value column leaves the label index unset, and
                    // its rows get no DisplayValue.
                    if (_labelColumnIndex == UIUtility.NOT_SET)
                    {
                        for (int i = 0; i < columnCount; i++)
                        {
                            if (i != _valueColumnIndex)
                            {
                                _labelColumnIndex = i;
                                break;
                            }
                        }
                    }

                    // Rows whose value cell is not a double are skipped, so there can be fewer
                    // items than rows. RowIndex keeps the table row, so tooltips and clicks refer
                    // to the right record.
                    int rowsCount = DataTableResultHelper.GetRowCount(dataLayerResult);
                    for (int j = 0; j < rowsCount; ++j)
                    {
                        var bulletGraphData = new BulletGraphData();
                        bulletGraphData.RowIndex = j;

                        if (_valueColumnIndex != UIUtility.NOT_SET)
                        {
                            object value = DataTableResultHelper.GetCellValue(dataLayerResult, j, _valueColumnIndex);
                            if (value is double)
                            {
                                bulletGraphData.Value = (double)value;
                                bulletGraphData.FormattedValue = DataTableResultHelper.GetCellFormattedValue(dataLayerResult, j, _valueColumnIndex);
                            }
                            else
                            {
                                continue;
                            }
                        }

                        // -1 marks a row without a target. It is also used when the target cell is
                        // not a double, although the target's formatted text is still stored.
                        if (_targetColumnIndex != UIUtility.NOT_SET && _isBulletGraph)
                        {
                            object value = DataTableResultHelper.GetCellValue(dataLayerResult, j, _targetColumnIndex);
                            if (value is double)
                            {
                                bulletGraphData.TargetValue = (double)value;
                            }
                            else
                            {
                                bulletGraphData.TargetValue = -1;
                            }
                            bulletGraphData.TargetFormattedValue = DataTableResultHelper.GetCellFormattedValue(dataLayerResult, j, _targetColumnIndex);
                        }
                        else
                        {
                            bulletGraphData.TargetValue = -1;
                        }

                        if (_labelColumnIndex != UIUtility.NOT_SET)
                        {
                            bulletGraphData.DisplayValue = DataTableResultHelper.GetCellFormattedValue(dataLayerResult, j, _labelColumnIndex);
                        }

                        items.Add(bulletGraphData);
                    }
                    // Items are stored even when SkipRender blocks the grid update.
                    // TriggerSizeChanged then recomputes the footer for the new range and row
                    // count.
                    _dsh.Data = items;
                    if (!this.SkipRender)
                    {
                        _grid.SetDataSource(_dsh);
                        _grid.UpdateData(true);
                    }
                    TriggerSizeChanged();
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

        protected override void ToggleNoData(bool hasData)
        {
            base.ToggleNoData(hasData);
            // Grid visibility and _hasData both follow the flag, so SizeChanged hides the footer
            // when there is no data.
            _grid.IsHidden = !hasData;
            _hasData = hasData;
        }

        private void StyleFooterLabels()
        {
            // Band colors are applied in reverse order: band 0 colors the right-most marker and
            // label, and band 2 colors the left-most ones. Nothing is styled when there are fewer
            // than three bands.
            if (this.Settings.GaugeBands != null && this.Settings.GaugeBands.Count > 2)
            {
                var colorForThirdBand = VisualizationHelper.ResolveBandColor(this.Settings.GaugeBands[0].Color, Theme);
                _thirdBandIndicator.SetBackgroundColor(ColorUtility.ConvertToNative(colorForThirdBand));
                _thirdBandLabel.SetTextColor(ColorUtility.ConvertToNative(colorForThirdBand));
                _thirdBandLabel.SetFont(
                        (float)CurrentTheme.FontSizeSecondary,
                        CurrentTheme.RegularFont);

                var colorForSecondBand = VisualizationHelper.ResolveBandColor(this.Settings.GaugeBands[1].Color, Theme);
                _secondBandIndicator.SetBackgroundColor(ColorUtility.ConvertToNative(colorForSecondBand));
                _secondBandLabel.SetTextColor(ColorUtility.ConvertToNative(colorForSecondBand));
                _secondBandLabel.SetFont(
                        (float)CurrentTheme.FontSizeSecondary,
                        CurrentTheme.RegularFont);

                var colorForFirstBand = VisualizationHelper.ResolveBandColor(this.Settings.GaugeBands[2].Color, Theme);
                _firstBandIndicator.SetBackgroundColor(ColorUtility.ConvertToNative(colorForFirstBand));
                _firstBandLabel.SetTextColor(ColorUtility.ConvertToNative(colorForFirstBand));
                _firstBandLabel.SetFont(
                        (float)CurrentTheme.FontSizeSecondary,
                        CurrentTheme.RegularFont);
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double heightForFooter = 0;

            // The footer is drawn only with at least three bands, a computed range and data;
            // otherwise all markers and labels are hidden.
            if (this.WidgetWrapper != null && Settings != null && Settings.GaugeBands != null && this.Settings.GaugeBands.Count > 2 && _range != null && _hasData)
            {
                ToggleIndicatorViews(true);

                // Band 0 is resolved against the full range, and band 1 is resolved below band 0's
                // start. The right label shows band 0's end, the middle label shows band 1's end,
                // and the left label shows band 1's start.
                var thirdBand = DataTableResultHelper.ResolveRangeForBand(this.Settings.GaugeBands[0], _range, _range);
                _thirdBandLabel.SetText(ChartsUtility.LabelForValue(thirdBand.Max, 
                    this._formattingSpec.MKFormat, 
                    VisualizationHelper.ResolveNegativeFormatType(this._formattingSpec.NegativeFormat), 
                    VisualizationHelper.ResolveFormattingType(this._formattingSpec.FormatType), 
                    (int) this._formattingSpec.DecimalDigits, 
                    this._formattingSpec.ShowGroupingSeparator, 
                    this._formattingSpec.CurrencySymbol, 
                    this._formattingSpec.Locale));

                var secondBand = DataTableResultHelper.ResolveRangeForBand(this.Settings.GaugeBands[1],
                    new MinMaxRange(_range.Min, thirdBand.Min), _range);
                _secondBandLabel.SetText(ChartsUtility.LabelForValue(secondBand.Max,
                    this._formattingSpec.MKFormat,
                    VisualizationHelper.ResolveNegativeFormatType(this._formattingSpec.NegativeFormat),
                    VisualizationHelper.ResolveFormattingType(this._formattingSpec.FormatType),
                    (int)this._formattingSpec.DecimalDigits,
                    this._formattingSpec.ShowGroupingSeparator,
                    this._formattingSpec.CurrencySymbol,
                   this._formattingSpec.Locale));

                _firstBandLabel.SetText(ChartsUtility.LabelForValue(secondBand.Min,
                    this._formattingSpec.MKFormat,
                    VisualizationHelper.ResolveNegativeFormatType(this._formattingSpec.NegativeFormat),
                    VisualizationHelper.ResolveFormattingType(this._formattingSpec.FormatType),
                    (int)this._formattingSpec.DecimalDigits,
                    this._formattingSpec.ShowGroupingSeparator,
                    this._formattingSpec.CurrencySymbol,
                    this._formattingSpec.Locale));

                _thirdBandLabel.CalculateSizeToFit();

                double thirdBandLabelHeight = _thirdBandLabel.GetCalculatedHeight();
                // Example: a label 20 high gives a padding of 7, a marker height of 34 and a
                // footer height of 41.
                double padding = (int)(thirdBandLabelHeight * 0.35);
                double indicatorsAndBandTextHeight = (int)(thirdBandLabelHeight + padding * 2);

                heightForFooter = indicatorsAndBandTextHeight + padding;
                // Example: if h / 10 is below _minHeight, the rows take _minHeight, so fewer than
                // ten rows fit in view.
                _grid.RowHeight = Math.Max(_minHeight, Math.Min(h / _numberOfRowsInView, _maxHeight));

                // When all rows plus the footer fit in h, the footer's top sits right under the
                // last row. Example: three rows 60 high with a footer of 41 in h = 600 give 187.
                // Otherwise the footer sits at h minus the marker height.
                double currentListHeight = _grid.RowHeight * _dsh.Data.Count;
                double gridViewHeight = h - indicatorsAndBandTextHeight;
                if ((currentListHeight + heightForFooter) < h)
                {
                    gridViewHeight = currentListHeight + padding;
                }

                // The grid still gets all of h minus the footer height, whatever gridViewHeight
                // is.
                MeasureView(_grid, 0, 0, w, h - heightForFooter);

                // From here on, the markers and labels stay clear of the scrollbar padding.
                w -= CurrentTheme.ScrollbarPadding;

                // Markers map band starts linearly over the range; for example range 0 to 100,
                // start 25 and w = 400 gives x = 100. A range with Min equal to Max places both
                // markers at the start.
                double rangeSpan = _range.Max - _range.Min;
                double thirdBandIndicatorPosition = rangeSpan != 0 ? (int)((secondBand.Min - _range.Min) / rangeSpan * w) : 0;
                double secondBandIndicatorPosition = rangeSpan != 0 ? (int)((thirdBand.Min - _range.Min) / rangeSpan * w) : 0;

                // Right edge for the right-most marker, which always sits flush at the end of the
                // range.
                double gridPadding = w - BAND_INDICATOR_WIDTH;

                _thirdBandLabel.CalculateSizeToFit();
                _secondBandLabel.CalculateSizeToFit();
                _firstBandLabel.CalculateSizeToFit();

                double transparency = CurrentTheme.DisabledOpacity;
                // True when the right label plus its padding does not fit between the middle
                // marker and the right edge. In that case the middle label is hidden and the
                // middle marker is dimmed.
                bool hideFirstLabel = _thirdBandLabel.GetCalculatedWidth() + 2 * padding >= gridPadding - secondBandIndicatorPosition;

                // The right label is right-aligned just left of the right-edge marker.
                double thirdLabelPosition = gridPadding - _thirdBandLabel.GetCalculatedWidth() - padding;
                MeasureView(_thirdBandLabel, thirdLabelPosition, gridViewHeight + padding, _thirdBandLabel.GetCalculatedWidth(), thirdBandLabelHeight, 1);
                MeasureView(_thirdBandIndicator,
                    gridPadding, gridViewHeight, BAND_INDICATOR_WIDTH, indicatorsAndBandTextHeight);

                double thridBandDisabledOpacity = hideFirstLabel ? transparency : 1;

                // These widths include padding on both sides and are used only for the overlap
                // checks.
                double secondBandLabelWidth = _secondBandLabel.GetCalculatedWidth() + 2 * padding;
                double firstBandLabelWidth = _firstBandLabel.GetCalculatedWidth() + 2 * padding;

                double fisrtBandDisabledOpacity = 1;
                double secondBandLabelPosition = secondBandIndicatorPosition - secondBandLabelWidth;
                double firstBandLabelPosition = thirdBandIndicatorPosition - firstBandLabelWidth;
                //A positive position means that there was enough space to keep the label to the left of its indicator
                bool hasSpaceToTheLeft = firstBandLabelPosition >= 0;
                bool hideThirdLabel = false;
                // If the middle label is hidden, the left label only has to stay clear of the
                // right label. Otherwise it must also clear the middle marker and the middle
                // label, and the middle label may move to the right of its marker when the right
                // label leaves room. When nothing fits, the left label is hidden and its marker is
                // dimmed.
                if (hideFirstLabel)
                {
                    if (!hasSpaceToTheLeft)
                    {
                        //If the label does not reach the third band label we move it to the right of the indicator
                        if (thirdBandIndicatorPosition + firstBandLabelWidth < thirdLabelPosition)
                        {
                            firstBandLabelPosition = thirdBandIndicatorPosition + BAND_INDICATOR_WIDTH + padding;
                        } //In this case we have not enough space to draw it, so we hide it
                        else hideThirdLabel = true;
                    }
                }
                else
                {
                    if (hasSpaceToTheLeft)
                    {
                        // With the middle label left of its marker, the two collide when the gap
                        // between the left and middle markers is narrower than the marker width,
                        // the padding and the middle label's width.
                        hideThirdLabel = thirdBandIndicatorPosition + BAND_INDICATOR_WIDTH + padding + secondBandLabelWidth >= secondBandIndicatorPosition;
                        if (hideThirdLabel)
                        {
                            //If the label doesn't exceed the third band label then we draw it to the right of the second indicator
                            if (secondBandIndicatorPosition + secondBandLabelWidth < thirdLabelPosition)
                            {
                                secondBandLabelPosition = secondBandIndicatorPosition + BAND_INDICATOR_WIDTH + padding;
                                hideThirdLabel = false;
                            }
                            else //here there is no space, so the indicator is dimmed
                                fisrtBandDisabledOpacity = transparency;
                        }
                    }
                    else
                    {
                        // The left label moves to the right of its marker and is hidden if it
                        // would reach the middle label's left-hand position.
                        var positionWithoutSpace = thirdBandIndicatorPosition + BAND_INDICATOR_WIDTH + padding;
                        firstBandLabelPosition = positionWithoutSpace;
                        hideThirdLabel = positionWithoutSpace + firstBandLabelWidth >= secondBandLabelPosition;
                        if (hideThirdLabel)
                        {
                            //If the label doesn't exceed the third band label then we draw it to the right of the second indicator
                            if (secondBandIndicatorPosition + secondBandLabelWidth < thirdLabelPosition)
                            {
                                secondBandLabelPosition = secondBandIndicatorPosition + BAND_INDICATOR_WIDTH + padding;
                                // After the middle label moves right, the left label is hidden
                                // only if it still passes the middle marker itself.
                                hideThirdLabel = positionWithoutSpace + firstBandLabelWidth > secondBandIndicatorPosition;
                            }
                            else //here there is no space, so the indicator is dimmed
                                fisrtBandDisabledOpacity = transparency;
                        }
                    }
                }

                // hideFirstLabel applies to the middle label and hideThirdLabel to the left label.
                // The markers are centred on their positions and take the opacity computed above
                // as their last argument.
                _secondBandLabel.IsHidden = hideFirstLabel;
                MeasureView(_secondBandLabel, secondBandLabelPosition, gridViewHeight + padding,
                _secondBandLabel.GetCalculatedWidth(), thirdBandLabelHeight);
                this.MeasureView(_secondBandIndicator,
                    secondBandIndicatorPosition - BAND_INDICATOR_WIDTH / 2, gridViewHeight, BAND_INDICATOR_WIDTH, indicatorsAndBandTextHeight, thridBandDisabledOpacity);
                _firstBandLabel.IsHidden = hideThirdLabel;
                MeasureView(_firstBandLabel, firstBandLabelPosition, gridViewHeight + padding,
                _firstBandLabel.GetCalculatedWidth(), thirdBandLabelHeight);
                this.MeasureView(_firstBandIndicator,
                    thirdBandIndicatorPosition - BAND_INDICATOR_WIDTH / 2, gridViewHeight, BAND_INDICATOR_WIDTH, indicatorsAndBandTextHeight, fisrtBandDisabledOpacity);
            }
            else
            {
                ToggleIndicatorViews(false);
            }
        }

        private void ToggleIndicatorViews(bool show)
        {
            _firstBandIndicator.IsHidden = !show;
            _secondBandIndicator.IsHidden = !show;
            _thirdBandIndicator.IsHidden = !show;
            _firstBandLabel.IsHidden = !show;
            _secondBandLabel.IsHidden = !show;
            _thirdBandLabel.IsHidden = !show;
        }

        public override void ResetVisualization(bool hard)
        {
            // Clearing the items and reloading the grid leaves it with no rows.
            _dsh.Data = null;
            _dsh.InvalidateData();
            _grid.UpdateData(true);
        }

        protected override CPList ExtractToolTipInfo(object tooltipsObject)
        {
            var result = new CPList();

            // The value entry is always added; the target entry is added only when TargetValue is
            // not -1. Both use the value column's number format.
            if (tooltipsObject is BulletGraphData)
            {
                var cellData = (BulletGraphData)tooltipsObject;
                result.Add(new TooltipPopupItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Value), BaseVisualization.GetFormattedNumberValue(cellData.Value, this._formattingSpec), null, null));
                if (cellData.TargetValue != -1)
                {
                    result.Add(new TooltipPopupItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Target), BaseVisualization.GetFormattedNumberValue(cellData.TargetValue, this._formattingSpec), null, null));
                }
            }
            return result;
        }

        protected override String GetTooltipTitle(object tooltipsObject)
        {
            if (tooltipsObject is BulletGraphData)
            {
                var cellData = (BulletGraphData)tooltipsObject;
                // The tooltip title is the row's label text, which is null when no label column
                // was found.
                return cellData.DisplayValue;
            }
            return null;
        }

        protected override int GetRowIndex(object tooltipsObject)
        {
            if (tooltipsObject is BulletGraphData)
            {
                var cellData = (BulletGraphData)tooltipsObject;
                // Returns the source table row, so skipped rows do not shift later indices; any
                // other object gives NOT_SET.
                return cellData.RowIndex;
            }
            else return (int)NativeUIUtility.NOT_SET;
        }

        protected override CPPopupPosition ToolTipPreferredPopupLocation()
        {
            return CPPopupPosition.PopupPositionTop;
        }

        public void CellClicked(CPGridViewCellBase cell) {
            // The tooltip adorners are anchored at the end of the value bar, halfway down the
            // gauge, translated into this view's coordinates. The click callback then gets the
            // source row and the label column, but only when a click block is set.
            var bulletValuePoint = ((BulletGraphCell)cell).GetBulletValuePoint();
            var p_popupX_Y = cell.TranslatePoint(new System.Windows.Point(bulletValuePoint.X, bulletValuePoint.Y), this);
            CreateAndDisplayAdorners(cell.Data, p_popupX_Y.X, p_popupX_Y.Y, true);

            if (WidgetClickedBlock != null)
            {
                int dataIndex = (int)GetRowIndex (cell.Data);
                int labelIndex = (int)this.GetLabelColumnIndex ();
                this.WidgetClicked (dataIndex, labelIndex);
            }
        }
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        /// <summary>
        /// Animation runs only on the widget's first load. The range, settings, theme and format
        /// given here are shared by every cell.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase cell)
        {
            ((BulletGraphCell)cell).SetItem(_range, Settings, Theme, _formattingSpec, !this.WidgetWrapper.AlreadyLoaded);
        }
    }

    /// <summary>
    /// Holds the data for one row. TargetValue -1 means the row has no target, and DisplayValue is
    /// the label column's formatted text.
    /// </summary>
    public class BulletGraphData
    {
        public double Value = 0;

        public double HighlightedValue = 0;

        public bool HasHighlightedValue = false;

        public double TargetValue = -1;

        public String DisplayValue = null;

        public String FormattedValue = null;

        public String TargetFormattedValue = null;
        public int RowIndex;

        public BulletGraphData()
        {
        }
    }
}
