/*
 * Builds a treemap widget from tabular data and shows a summary legend above it.
 * TreeMapVisualization.ReloadData checks the data, then calls BuildVisualizationData, which turns
 * rows into a flat list of TreeMapItemData nodes and also pushes the total and drill-down
 * percentage into TreeMapLegendContentArea. The list is passed to RVTreemap, and
 * TriggerSizeChanged then splits the widget between a legend band and the treemap. Pointer
 * handlers registered in the constructor open tooltips and report row clicks. The tooltip and
 * row-lookup methods search _treeMapData by DataId, so their answers depend on the list stored by
 * the latest reload.
 */
using System;

using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.ReportPlus.Utility;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Legend strip above the treemap. It shows a total button with an icon and, below it when
    /// enabled, a percent-of-root-total label. The owning visualization sets its values and sizes
    /// it.
    /// </summary>
    public class TreeMapLegendContentArea : CPView
    {

        private CPIconLabelButton _summaryLabel;
        private CPLabel _summaryPercentTotalLabel;
        /// <summary>
        /// Decides whether UpdateLabels lays out the percent label at all; the label's text is set
        /// separately through SummaryPercent.
        /// </summary>
        private bool _showSummaryPercent;
        private double _summaryPercent;
        private double _summaryValue;
        private string _summaryValueName;
        private WidgetWrapper _widget;
        private ExecutionBlock _updateBlock;

        /**
         * @property
         * @type Boolean
         */
        public bool ShowSummaryPercent
        {
            get
            {
                return _showSummaryPercent;
            }
            set
            {
                // Turning the flag off blanks the percent text, but turning it on does not rebuild
                // it, so SummaryPercent must be set to fill the text.
                _showSummaryPercent = value;
                if (!_showSummaryPercent)
                {
                    _summaryPercentTotalLabel.SetText("");
                }
            }
        }
        /**
         * @accessor
         * @type String
         */
        string SizingGuide
        {
            get
            {
                // Sizing guide the summary button is created with; UpdateLabels and the
                // container's SizeChanged both read its Size.
                return CPTheme.ButtonGuideStyleMedium;
            }
        }
        /**
         * @property
         * @type CPIconLabelButton
         */
        public CPIconLabelButton SummaryLabel
        {
            get
            {
                return _summaryLabel;
            }
        }
        /**
         * @property
         * @type CPLabel
         */
        public CPLabel SummaryPercentLabel
        {
            get
            {
                return _summaryPercentTotalLabel;
            }
        }
        /**
         * @property
         * @type Number
         */
        public double SummaryPercent
        {
            get
            {
                return _summaryPercent;
            }
            set
            {
                // Each assignment rewrites the percent label at once, even while
                // ShowSummaryPercent is false.
                _summaryPercent = value;
                UpdateSummaryPercentLabel();
            }
        }
        /**
         * @property
         * @type Number
         */
        public double SummaryValue
        {
            get
            {
                return _summaryValue;
            }
            set
            {
                // A NaN value hides the summary label, which makes the container's SizeChanged
                // give the treemap the full height.
                _summaryValue = value;
                UpdateSummaryLabel();
            }
        }
        /**
         * @property
         * @type String
         */
        public String SummaryValueName
        {
            get
            {
                // A null name reads as empty here, so the summary text never holds the word for
                // null.
                if (_summaryValueName != null)
                {
                    return _summaryValueName;
                }
                return "";
            }
            set
            {
                _summaryValueName = value;
                UpdateSummaryLabel();
            }
        }

        private void UpdateSummaryLabel()
        {
            // BuildVisualizationData passes NaN when the table has no totals row, so the total
            // line is hidden instead of showing a meaningless number.
            if (Double.IsNaN(_summaryValue))
            {
                this._summaryLabel.IsHidden = true;
                return;
            }
            this._summaryLabel.IsHidden = false;
            // Text is the localized total word, the value name, a colon, then the value formatted
            // with thousands scaling.
            this._summaryLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Total) + " " + 
                SummaryValueName + ": " +
                ChartsUtility.LabelForValue((double)_summaryValue, CPMKFormattingType.Thousands));
        }

        private void UpdateSummaryPercentLabel()
        {
            string postfix = "%";
            // The percent is formatted without thousands scaling, then followed by "%", the
            // localized "of total" phrase and the raw value name.
            this._summaryPercentTotalLabel.SetText((ChartsUtility.LabelForValue((double)_summaryPercent, CPMKFormattingType.None) + postfix) + 
                " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LegendOfTotal) + " " +
                this._summaryValueName);
        }

        /// <summary>
        /// Order matters. The summary label must exist before SummaryValue is set, because its
        /// setter writes to that label. The percent label is created afterwards, so
        /// ShowSummaryPercent and SummaryPercent must not be used before it exists.
        /// </summary>
        public TreeMapLegendContentArea(string contextId, WidgetWrapper widget, ExecutionBlock updated) : base(contextId)
        {
            _widget = widget;
            _updateBlock = updated;
            _summaryLabel = new CPIconLabelButton(ContextId, SizingGuide, CPIconButtonStyle.Secondary, false);
            _summaryLabel.SetIcon(EMIcons.Icons().GetTreemapLegendIcon());
            
            // Zero, not NaN, so the summary label starts visible and shows a zero total.
            SummaryValue = 0d;
            this.AddSubview(_summaryLabel);
            _summaryPercentTotalLabel = new CPLabel(ContextId); 
            _summaryPercentTotalLabel.SetFont(
                (float)CurrentTheme.FontSizeSecondary,
                CurrentTheme.RegularFont);
            this.AddSubview(_summaryPercentTotalLabel);

        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            this.UpdateLabels();
        }

        /// <summary>
        /// Places the summary button at the origin and the percent label directly under it. The
        /// percent label is indented past the icon so its text lines up with the button text.
        /// </summary>
        public void UpdateLabels()
        {
            double buttonSize = this._summaryLabel.SizingGuide.Size;
            this._summaryLabel.CalculateSizeToFit();
            double sumWidth = this._summaryLabel.GetCalculatedWidth() + NativeUIUtility.Utility().Densify(5d);
            // The height is trimmed by a density-scaled 20 units, so the percent label sits that
            // much closer to the button text.
            double sumHeight = this._summaryLabel.GetCalculatedHeight() - NativeUIUtility.Utility().Densify(20d);
            this.MeasureView(this._summaryLabel, 0d, 0d, sumWidth, sumHeight);
            if(this._showSummaryPercent)
            {
                this._summaryPercentTotalLabel.CalculateSizeToFit();
                double perWidth = this._summaryPercentTotalLabel.GetCalculatedWidth() + NativeUIUtility.Utility().Densify(5d);
                double perHeight = this._summaryPercentTotalLabel.GetCalculatedHeight();
                // Example: with IconLabelPadding 8 and IconSize 24, the percent label starts at x
                // = 8*2 + 24 = 40.
                double perX = this._summaryLabel.IconLabelPadding * 2d + this._summaryLabel.IconSize;
                this.MeasureView(this._summaryPercentTotalLabel, perX, sumHeight, perWidth, perHeight);
            }
        }
    }

    /// <summary>
    /// Treemap widget. Each data row becomes a node. When the table has more than two columns, each
    /// non-null measure cell also becomes a child node under its row.
    /// </summary>
    public class TreeMapVisualization : BaseVisualization
    {

        private readonly RVTreemap _treemap;
        private TreeMapLegendContentArea _legendContentArea;
        private CPList _treeMapData;
        /// <summary>
        /// Set once, on the first load that is not drilled down. After that, _rootTotalValue is the
        /// baseline for the legend percentage for the life of this instance.
        /// </summary>
        private bool _hasSetRootValue;
        private double _rootTotalValue;
        /// <summary>
        /// 0 when the table is multi-level (more than two columns), -1 when it has a single value
        /// column; the tooltip code branches on its sign.
        /// </summary>
        private int _childrenValueIndex;
        //for main value
        private int _valueColumnIndex;

        /// <summary>
        /// True after a load outside the editor view that produced data. StateChanged flushes the
        /// treemap when this is true and the widget is maximized.
        /// </summary>
        protected bool IsExporting
        {
            get;
            set;
        }

        public TreeMapVisualization(string contextId) : base(contextId)
        {
            _hasSetRootValue = false;
            _rootTotalValue = 0d;
            // The legend receives an empty callback, so nothing runs when it reports an update.
            _legendContentArea = new TreeMapLegendContentArea(ContextId, WidgetWrapper,
                    new ExecutionBlock(() =>
                    {
                        return;
                    }));
            AddSubview(_legendContentArea);
            _treemap = new RVTreemap(this.ContextId);
            _treemap.SetHighlightingMode(true);
            // Zero duration makes highlight changes appear without animation.
            _treemap.SetHighlightingTransitionDuration(0);
            _treemap.RegisterNodeStylingHeaderBackgroundHandler(new ObjectForObjectBlock((object item) =>
             {
                 DashboardTheme theme = Theme;
           
                 // Every header background uses the dark theme's main background, whatever the
                 // widget theme. This is why ApplyTheme also uses dark-theme foreground for header
                 // text.
                 return ThemeManager.ResolveThemeFromName(ContextId, ThemeManager.DarkTheme).MainBackgroundColor.Color;
             }));

            _treemap.RegisterNodePointerPressedHandler(new ObjectBlock((object args) =>
                {
                    // The treemap passes a dictionary with "Item", "X" and "Y". A missing key or a
                    // different value type throws here.
                    Dictionary<string, object> info = (Dictionary<string, object>) args;
                    TreeMapItemData obj = (TreeMapItemData)info["Item"];
                    double x = (double)info["X"];
                    double y = (double)info["Y"];
                    CreateAndDisplayAdorners(obj, x, y, quietly: true);
                    
                    if(WidgetClickedBlock != null)
                    {
                        // GetRowIndex returns the node's Row, or -1 if neither it nor its parent
                        // is in the current data. Children share their parent's row.
                        int rowIndex = GetRowIndex(obj);
                        int columnIndex = GetLabelColumnIndex();
                        WidgetClicked(rowIndex, columnIndex);
                    }
                }));

            _treemap.RegisterNodePointerOverHandler(new PointExecutionBlock((double x, double y) =>
                {
                    ShowHoverAdorners(x, y, quietly: false);
                }));

            _treemap.RegisterNodePointerLeaveHandler(new ExecutionBlock(() =>
                {
                    // Leaving a node clears hover tooltips after a delay, but a tooltip opened by
                    // a click stays.
                    if (!_isClickTooltip)
                    {
                        StartClearInstantInteractionsTimer();
                    }
                }));
            AddSubview(_treemap);
        }

        public override void Flush()
        {
         
            this._treemap.Flush();
        }

        public CPList GetTreemapData()
        {
            return _treeMapData;
        }
      
        public TreeMapVisualizationSettings Settings
        {
            get
            {
                // The cast throws if the widget holds settings of another visualization type.
                return (TreeMapVisualizationSettings)WidgetWrapper.Widget.VisualizationSettings;
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // The legend band is reserved only while the summary label is visible, that is, while
            // a totals row produced a non-NaN total.
            if (!this._legendContentArea.SummaryLabel.IsHidden)
            {
                // Example: a sizing guide Size of 40 gives a 40-unit legend band, and the treemap
                // gets the remaining h - 40 below it.
                double perHeight = (this._legendContentArea.SummaryLabel.SizingGuide.Size / 2d) * 2d;
                this.MeasureView(this._legendContentArea, 0d, 0d, w, perHeight);
                this._legendContentArea.UpdateLabels();
                this.MeasureView(this._treemap, 0d, perHeight, w, h - perHeight);
            }
            else
            {

                this.MeasureView(this._treemap, 0d, 0d, w, h);
            }
        }

        public override void ApplyTheme()
        {
            base.ApplyTheme();
            DashboardTheme theme = Theme;

            _treemap.SetBackgroundColor(theme.WidgetBackgroundColor);
            // One fill brush per theme chart color, rotated by the settings' brush offset.
            _treemap.SetFillBrushes(GetColorsArrayWithSettings(Settings));
            _treemap.SetHeaderTextColor(ThemeManager.ResolveThemeFromName(ContextId, ThemeManager.DarkTheme).ForegroundColor.Color);
            _treemap.SetTextColor(theme.ForegroundColor);
            // The dark-text variants get the same colors as the normal ones, so headers and bodies
            // use one color each whatever the node fill.
            _treemap.SetHeaderDarkTextColor(ThemeManager.ResolveThemeFromName(ContextId, ThemeManager.DarkTheme).ForegroundColor.Color);
            _treemap.SetDarkTextColor(theme.ForegroundColor);
            // The outline matches the widget background, so nodes look separated by gaps rather
            // than drawn borders.
            _treemap.SetOutlineColor(theme.WidgetBackgroundColor);
        }

        private CPList GetColorsArrayWithSettings(TreeMapVisualizationSettings settings)
              {
            // A null BrushOffsetIndex counts as offset 0.
            int offset = NativeDataLayerUtility.IsNullInt(settings.BrushOffsetIndex) ? 0 : NativeDataLayerUtility.UnwrapInt(settings.BrushOffsetIndex); 
            CPList colors = new CPList();
            for (int i = 0; i < Theme.ChartColors.Length; i++)
            {
                // The list always has exactly Theme.ChartColors.Length entries, with the offset
                // applied inside ResolveBrushForIndex.
                Color color = ColorUtility.ConvertToNative(VisualizationHelper.ResolveBrushForIndex(Theme, offset, i));
                colors.Add(color);
            }
            return colors;
        }

        private bool MinimumSettingsAvailable(TreeMapVisualizationSettings settings)
        {
            // A missing or empty data spec blocks rendering.
            return this.WidgetWrapper.Widget.VisualizationDataSpec != null && !this.WidgetWrapper.Widget.VisualizationDataSpec.IsEmpty;
        }

        /// <summary>
        /// Fails for an empty list, and for a list whose first item has a null label.
        /// </summary>
        private bool TreeMapDataHasMinimumSettingsAvailable(CPList treeMapData)
        {
            //in multi-level only the root node should have null label
            if(treeMapData.Count > 0 && ((TreeMapItemData)treeMapData[0]).Label != null) 
            {
                return true;
            }
            return false;
        }

        public override bool NeedsTransparentBackgroundWhenLoading()
        {
            return true;
        }
        protected override void ReloadData()
        {
            TreeMapVisualizationSettings settings = this.Settings; 
            IDataTableResult tabularData = WidgetWrapper.Data;
            IDataTableResult highlightedTabularData = WidgetWrapper.HighlightedData;
			IsExporting = false;

            // The first load animates over 300; reloads of a widget that already shows data and
            // has loaded before switch instantly.
            _treemap.SetTransitionDuration(( HasData() && WidgetWrapper.AlreadyLoaded) ? 0 : 300);
           

            // Needs at least one row, a non-empty data spec and two or more columns, because
            // column 0 holds labels and column 1 holds the first value.
            if (tabularData != null && tabularData.Table.RowCount > 0 && MinimumSettingsAvailable(settings) && tabularData.Table.ColumnCount > 1) {
                _treeMapData = BuildVisualizationData(tabularData, highlightedTabularData);

                if (_treeMapData != null && TreeMapDataHasMinimumSettingsAvailable(_treeMapData))
                {
                    // Stays false in the editor view, so maximizing there never triggers the flush
                    // in StateChanged.
                    IsExporting = !IsInEditorView;
                    _treemap.SetData(_treeMapData);
                    // The treemap reads highlighted values only when highlighted data exists;
                    // otherwise the member path is cleared.
                    _treemap.HighlightedValueMemberPath = (highlightedTabularData != null) ? NativeReflectorUtility.FixPropertyName(TreeMapVisualization.HIGHLIGTHED_VALUE_MEMBER_PATH) : null;
                    _treemap.IsHidden = false;
                    // Re-runs layout because the build may have shown or hidden the summary label
                    // and changed the legend band height.
                    this.TriggerSizeChanged();
                }
                else
                {
                    ToggleNoData(hasData: false);
                }
            } else
            {
                //No data
                _treeMapData = null;
                ToggleNoData(hasData: false);
            }
        }

        /// <summary>
        /// Hides or shows the treemap together with the base no-data state.
        /// </summary>
        protected override void ToggleNoData(bool hasData)
        {
            base.ToggleNoData(hasData);
            this._treemap.IsHidden = !hasData;
        }

        /// <summary>
        /// Counts items already in the list whose DataId starts with the new id as a prefix, not
        /// only exact matches, and appends "_" plus that count. Example: with "A" and "A_B"
        /// present, a new "A" becomes "A_2".
        /// </summary>
        private void EnsureIdUniqueness(CPList data, TreeMapItemData dataItem)
        {
            int dataCounter = 0;
            for (int i = 0; i < data.Count; i++)
            {
                if (NativeStringUtility.StartsWith(((TreeMapItemData)data[i]).DataId, dataItem.DataId))
                {
                    dataCounter++;
                }
            }
            if (dataCounter > 0)
            {
                dataItem.DataId = dataItem.DataId + "_" + NativeStringUtility.ToString(dataCounter);
            }
        }

        /// <summary>
        /// Returns a flat list. Each child is added right after its creation, before its parent,
        /// and links back through ParentDataId and ParentIndex. Each kept parent is added after its
        /// children and also holds them in Children. The method also updates the legend's total,
        /// name and percentage as a side effect.
        /// </summary>
        private CPList BuildVisualizationData(IDataTableResult tabularData, IDataTableResult highlightedTabularData)
        {
            CPList treeMapData = new CPList();
            bool showValues = Settings.ShowValues;
            
           
            int colInc = 1;           
         
            // Column 0 holds labels, so values start at column 1.
            int columnDataBeginIndex = 1;
            
            int rowCount = 0;
           
            int columnsCount = 0;
          
            int labelColumnIndex = 0;
            
            bool multiLevel = false;
           
            
            // Labels come from column 0, and the row count is the number of labels.
            object[] labels = DataTableResultHelper.ResolveLabels(tabularData, labelColumnIndex);
            rowCount = labels.Length;
          
            columnsCount = DataTableResultHelper.GetColumnCount(tabularData);
            // Multi-level layout: column 0 is the label, columns 1 to n-2 are child measures, and
            // column n-1 is the row total. Example: 5 columns give children from columns 1, 2 and
            // 3 and the total from column 4.
            multiLevel = columnsCount > 2;
            _childrenValueIndex = multiLevel ? 0 : -1;
            
            if (labelColumnIndex < 0)
            {
                return null;
            }

             if(_childrenValueIndex < 0)
            {
                _valueColumnIndex = 1;
            }
            
            // MDG-24 - In the case of drilled down values, the id should contain the path up to that point.
            string drillDownPath = DashboardModelUtils.GetDrillDownPath(WidgetWrapper.Widget);
            // The separator makes ids read as path_element; an empty path adds nothing.
            if (drillDownPath.Length > 0)
            {
                drillDownPath += "_";
            }

            for (int rowIndex = 0; rowIndex < rowCount; rowIndex++)
            {
                TreeMapItemData dataItem = new TreeMapItemData();
                dataItem.DataIndex = rowIndex;

                if (labels[rowIndex] != null)
                {
                    dataItem.Label = NativeStringUtility.ToString(labels[rowIndex]);
                    dataItem.Name = NativeStringUtility.ToString(labels[rowIndex]);
                }
                else
                {
                    // A null label becomes an empty label and name, so later string concatenation
                    // and id building still work.
                    dataItem.Label = "";
                    dataItem.Name = "";
                }
                dataItem.Row = rowIndex;

                //MDG-24
                dataItem.DataId = drillDownPath + DashboardModelUtils.GetDrillDownPathElement(dataItem.Label);
                // The parent id is made unique before the children are built, because each child
                // id is derived from it.
                EnsureIdUniqueness(treeMapData, dataItem);

                 if (_childrenValueIndex >= 0 )
                {
                    CPList childrenData = new CPList();
                    // With colInc 1 and _childrenValueIndex 0, the loop covers columns 1 to
                    // columnsCount - 2 and leaves out the total column.
                    for (int columnIndex = columnDataBeginIndex + _childrenValueIndex; columnIndex < columnsCount - colInc; columnIndex += colInc)
                    {
                        object childValue = DataTableResultHelper.GetCellValue(tabularData, rowIndex, columnIndex);

                        // Null cells produce no child, so Children can have fewer entries than
                        // there are measure columns.
                        if(childValue != null) {

                                TreeMapItemData childItem = new TreeMapItemData();
                                childItem.ParentDataId = dataItem.DataId;
                                childItem.ParentIndex = dataItem.DataIndex;

                                // Child values are kept even when negative or NaN; only parents
                                // are filtered further down.
                                childItem.Value = NativeDataLayerUtility.ToDouble(childValue);

                                SetHighlightedDataToTreeItem(highlightedTabularData, childItem, rowIndex, columnIndex);

                                childItem.Row = rowIndex;

                                childItem.Column = columnIndex;

                                // Multi-line column names are joined with "-" further down.
                                // Example: "North\nSales" becomes "North-Sales".
                                string[] resultList = NativeStringUtility.Split(DataTableResultHelper.GetColumnAtIndex(tabularData, columnIndex).Name, "\n");

                                CPList fixedResultList = new CPList(); 
                                for (int i = 0; i < resultList.Length; i++)
                                {
                                    fixedResultList.Add(resultList[i]);
                                }
                                //If Row Span, remove the last element unless its the only element
                                if (resultList.Length > 1 && colInc > 1)
                                {
                                    fixedResultList.RemoveAt(fixedResultList.Count - 1);
                                }
                                
                                string valueString = "";
                                if (showValues)
                                {
                                    valueString =
                                        " (" + ChartsUtility.LabelForValue(NativeDataLayerUtility.ToDouble(childValue), CPMKFormattingType.Thousands) + ")";
                                }

                                childItem.Name = JoinString(fixedResultList, "-");
                                // Name stays free of the value suffix because ids, tooltip titles
                                // and parent lookups use Name, while Label is what the treemap
                                // displays.
                                childItem.Label = JoinString(fixedResultList, "-") + valueString;

                                childItem.DataId = dataItem.DataId + "_" +
                                                   DashboardModelUtils.GetDrillDownPathElement(childItem.Name);
                                EnsureIdUniqueness(treeMapData, childItem);
                                // The child goes into both the flat list handed to the treemap and
                                // the parent's Children, which the tooltip code reads.
                                treeMapData.Add(childItem);
                                childrenData.Add(childItem);
                            }
                    }

                    dataItem.Children = childrenData;
                    
                    // With colInc 1 this is the last column, columnsCount - 1. Example: 5 columns
                    // give index 4.
                    int totalIndex = columnsCount - colInc + _childrenValueIndex;
                    var totalItem = DataTableResultHelper.GetCellValue(tabularData, rowIndex, totalIndex);
                    // The parent's value comes from the total column, not from a sum of its
                    // children.
                    dataItem.Value = NativeDataLayerUtility.ToDouble(totalItem);
                    dataItem.Column = totalIndex;
                }else
                {
                    var cellValue = DataTableResultHelper.GetCellValue(tabularData, rowIndex, _valueColumnIndex);
                    // A null value cell leaves the item's Value at its default.
                    if (cellValue != null)
                    {
                        dataItem.Value = NativeDataLayerUtility.ToDouble(cellValue);
                    }
                              
                    SetHighlightedDataToTreeItem(highlightedTabularData, dataItem, rowIndex, _valueColumnIndex);
                    // In the single-level case the value suffix is added here, which is why the
                    // suffix below applies only when _childrenValueIndex >= 0.
                    string valueString = showValues ? " (" + ChartsUtility.LabelForValue(NativeDataLayerUtility.ToDouble(cellValue), CPMKFormattingType.Thousands) + ")" : "";
                    dataItem.Label = dataItem.Label + valueString;
                    dataItem.Column = _valueColumnIndex;
                }

                // Parents with NaN or negative values are left out of the list; children already
                // added for them stay in it.
                if (!(Double.IsNaN(dataItem.Value)) && !(dataItem.Value < 0))//we shouldnt add negative values
                {
                    double value = dataItem.Value;

                    var valueString2 = showValues && _childrenValueIndex >= 0 ? " (" + ChartsUtility.LabelForValue(NativeDataLayerUtility.ToDouble(value), CPMKFormattingType.Thousands) + ")" : "";
                    dataItem.Label = dataItem.Label + valueString2;
                    treeMapData.Add(dataItem);
                }
            }

            TreeMapVisualizationDataSpec vizSpec = (TreeMapVisualizationDataSpec)WidgetWrapper.Widget.VisualizationDataSpec;
            var valueColumnSpec = (SingleValueLabelsVisualizationDataSpec)vizSpec;

            string valueName = DataSpevelviDex.GetFirstVisibleMeasure(valueColumnSpec.Value).DisplayCaption;
            // When highlighted data exists, the total is read from the highlighted table instead
            // of the full one.
            IDataTable total = highlightedTabularData != null ? highlightedTabularData.Table : tabularData.Table;

            // Uses the bottom-right cell when the full table reports a totals row, otherwise NaN,
            // which hides the summary label.
            Double rootTotalValue = tabularData.Table.HasTotalsRow() ? NativeDataLayerUtility.ToDouble(total.GetValue(total.RowCount - 1, total.ColumnCount - 1)) : Double.NaN;

            _legendContentArea.SummaryValue = rootTotalValue;
            _legendContentArea.SummaryValueName = valueName;
            
            // The first load that is not drilled down records the baseline. A later load with a
            // different total shows its share. Example: baseline 200 and drilled total 50 give 50
            // / 200 * 100 = 25 percent. An equal total, or a first load that is drilled down,
            // hides the percent.
            if (!_hasSetRootValue && !IsDrilledDown(vizSpec))
            {
               
                _rootTotalValue = rootTotalValue;
                _hasSetRootValue = true;
            }
            else if (_hasSetRootValue && _rootTotalValue != rootTotalValue)
            {
                _legendContentArea.SummaryPercent = (rootTotalValue / _rootTotalValue) * 100;
                // A NaN percent, such as one from a missing totals row, hides the percent label.
                _legendContentArea.ShowSummaryPercent = !Double.IsNaN(_legendContentArea.SummaryPercent);
            }
            else
            {
               
                _legendContentArea.ShowSummaryPercent = false;
            }

            return treeMapData;
        }

		/// <summary>
		/// Without highlighted data the item is left unchanged. With it, HasHighlightedValue is set
		/// even when ResolveValue returns NaN.
		/// </summary>
		private void SetHighlightedDataToTreeItem(IDataTableResult highlightedTabularData, TreeMapItemData itemData, int rowIndex, int columnIndex)
        {
            if(highlightedTabularData != null)
            {
				double value = DataTableResultHelper.ResolveValue(highlightedTabularData, rowIndex, columnIndex);		
                itemData.HighlightedValue = value;
                itemData.HasHighlightedValue = true;
            }
        }

        /// <summary>
        /// Only the first label spec is inspected, and an XMLA element is checked before a
        /// summarization field. Either counts as drilled down when its drill-down list is
        /// non-empty.
        /// </summary>
        private bool IsDrilledDown(TreeMapVisualizationDataSpec vizSpec) {
            if (vizSpec.Labels.Count == 0)
            {
                return false;
            }

            var labelColumnSpec = vizSpec.Labels[0];
            if (labelColumnSpec.XmlaElement != null)
                {
                 var xmlaDimensionElement = labelColumnSpec.XmlaElement;
                 return xmlaDimensionElement.DrillDownMembers != null && xmlaDimensionElement.DrillDownMembers.Count > 0;
            }
            else if (labelColumnSpec.SummarizationField != null)
            {
                var summaryDimensonField = labelColumnSpec.SummarizationField;
                return summaryDimensonField.DrillDownElements != null && summaryDimensonField.DrillDownElements.Count > 0;
            }
            return false;
        }

        /// <summary>
        /// Puts the separator between items only. Example: ["A","B"] with "-" gives "A-B", and an
        /// empty list gives "".
        /// </summary>
        private string JoinString(CPList stringList, string separator)
        {
            string joinString = "";
            for (int i = 0; i < stringList.Count; i++)
            {
                joinString += (string)stringList[i];

                if (i < stringList.Count - 1)
                {
                    joinString += separator;
                }
            
            }return joinString;
        }

       
        /// <summary>
        /// Returns true for every point; node presses are handled by the treemap's pointer-pressed
        /// handler registered in the constructor.
        /// </summary>
        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {
		   return true;
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        protected override int GetLabelColumnIndex()
        {
            // The label column is resolved by the name in the settings, not assumed to be column 0
            // as in BuildVisualizationData.
            return DataTableResultHelper.ResolveLabelColumnIndex(WidgetWrapper.Data,
               Settings.LabelColumnName);
        }

        /// <summary>
        /// Builds tooltip rows for one node. In multi-level data a parent shows its total row and
        /// then one row per child. When highlighted data exists, each value becomes a highlighted
        /// row followed by a "total" row.
        /// </summary>
        private CPList ExtractToolTipInfoFromData(TreeMapItemData item)
        {
            TreeMapItemData currentItem = item;
            // Children are listed only when there are two or more, since a single child would
            // repeat the parent's value.
            CPList children = (item.Children != null && item.Children.Count > 1) ? item.Children : null;

            int rowIndex = currentItem.Row;
        
            // Every value in this tooltip, children included, uses the number format of the node's
            // own column, which for a parent is the total column.
            var columnSpec = DataTableResultHelper.ResolveNumberSpec(WidgetWrapper.Data.Table.GetColumn(currentItem.Column));

            bool hasDetails = DataSpevelviDex.HasTreemapDetails(WidgetWrapper.Widget.VisualizationDataSpec);          

            CPList tooltipItems = new CPList();

            if (_childrenValueIndex >= 0)
            {
                string measureName = DataSpevelviDex.GetFirstVisibleMeasure(((SingleValueLabelsVisualizationDataSpec)(TreeMapVisualizationDataSpec)WidgetWrapper.Widget.VisualizationDataSpec).Value).DisplayCaption;
                string value = GetFormattedNumberValue(DataTableResultHelper.GetCellValue(WidgetWrapper.Data, currentItem.Row, currentItem.Column), columnSpec);

                // Without a measure caption there is no parent row and no child rows at all.
                TooltipPopupItem valueTooltip = measureName != null ? new TooltipPopupItem(ContextId, measureName, value) : null;
                if(valueTooltip != null)
                {
                    if (item.HasHighlightedValue)
                    {
                        TooltipPopupItem highlightedDataTooltip = GetHighlightedDataTooltip(measureName, currentItem.Row, currentItem.Column, columnSpec);
                        tooltipItems.Add(highlightedDataTooltip);
                        tooltipItems.Add(new TooltipPopupItem(ContextId, GetTotalTooltipTitle(), value));
                    }
                    else
                    {
                        tooltipItems.Add(valueTooltip);
                    }
                }
                

                if (children != null)
                {
                    for (int i = 0; i < children.Count; i++)
                    {
                        TreeMapItemData childItem = (TreeMapItemData)children[i];
                        TooltipPopupItem childTooltip = null;
                        if (valueTooltip != null)
                        {
                            //#MDG-23 Child Item may be null
                            if (childItem != null)
                            {
                                string name = childItem.Name;
                                // Child values come from the stored item Value rather than from
                                // the table.
                                value = GetFormattedNumberValue(childItem.Value, columnSpec);
                                if (childItem.HasHighlightedValue)
                                {
                                    TooltipPopupItem highlightedDataTooltip = GetHighlightedDataTooltip(name, childItem.Row, childItem.Column, columnSpec);
                                    tooltipItems.Add(highlightedDataTooltip);
                                    childTooltip = new TooltipPopupItem(ContextId, GetTotalTooltipTitle(), value);
                                }
                                else
                                {
                                    childTooltip = new TooltipPopupItem(ContextId, name, value);
                                }
                                tooltipItems.Add(childTooltip);
                            }
                        }
                    }
                }
            }
            else
            {
                // In single-level data the tooltip title is the label of the value column.
                string measureName = DataTableResultHelper.GetLabelForColumnAtIndex(WidgetWrapper.Data, _valueColumnIndex);
                string value = GetFormattedNumberValue(DataTableResultHelper.GetCellValue(WidgetWrapper.Data, currentItem.Row, currentItem.Column), columnSpec);
                if (currentItem.HasHighlightedValue)
                {
                    TooltipPopupItem highlightedDataTooltip = GetHighlightedDataTooltip(measureName, currentItem.Row, currentItem.Column, columnSpec);
                    tooltipItems.Add(highlightedDataTooltip);
                    tooltipItems.Add(new TooltipPopupItem(ContextId, GetTotalTooltipTitle(), value));
                }
                else
                {
                    tooltipItems.Add(new TooltipPopupItem(ContextId, measureName, value));
                }
            }
           
            return tooltipItems;
        }

        private TooltipPopupItem GetHighlightedDataTooltip(string label, int rowIndex, int colIndex, NumberFormattingSpec numSpec)
        {
            double value = DataTableResultHelper.ResolveValue(WidgetWrapper.HighlightedData, rowIndex, colIndex);
            // A NaN highlighted value is shown as 0.
            string value2 = GetFormattedNumberValue(Double.IsNaN(value) ? 0 : value, numSpec);
            return new TooltipPopupItem(ContextId, label, value2);
        }

        /// <summary>
        /// Accepts either a list, from which only the first item is used, or a single item. An
        /// empty list gives an empty tooltip, and any other input gives null.
        /// </summary>
        protected override CPList ExtractToolTipInfo(object tooltipsObject)
        {
            if (tooltipsObject != null)
            {
                if (tooltipsObject is CPList)
                {
                    CPList tooltipItems = new CPList();
               
                    CPList itemList = (CPList)tooltipsObject;
                    if (itemList.Count > 0)
                    {
                        return ExtractToolTipInfoFromData((TreeMapItemData)itemList[0]);
                    }
                    else
                    {
                        return tooltipItems;
                    }
                }
                else if(tooltipsObject is TreeMapItemData)
                {

                    return ExtractToolTipInfoFromData((TreeMapItemData)tooltipsObject);
                }
            }

            return null;
        }

        /// <summary>
        /// Finds the parent's Name by DataId in the latest data. Top-level nodes, and nodes whose
        /// parent is not found, give "".
        /// </summary>
        protected override string GetTooltipParentTitle(object tooltipsObject)
        {
            if (tooltipsObject != null)
            {
                TreeMapItemData itemData = null;
                if(tooltipsObject is CPList)
                {
                    CPList itemList = (CPList)tooltipsObject;
                    if (itemList.Count > 0)
                    {
                         itemData = (TreeMapItemData)itemList[0];
                         
                    }
                }else
                {
                    itemData = (TreeMapItemData)tooltipsObject;
                }
                if (itemData != null && itemData.ParentDataId != null)
                {
                    for (int i = 0; i < _treeMapData.Count; i++)
                    {
                        TreeMapItemData item = (TreeMapItemData)_treeMapData[i];
                        if (item.DataId.Equals(itemData.ParentDataId))
                        {
                            return item.Name;
                        }
                    }

                }
            }

            return "";
        }

        /// <summary>
        /// Uses Name, so the title carries no value suffix.
        /// </summary>
        protected override string GetTooltipTitle(object tooltipsObject)
        {
            if (tooltipsObject != null)
            {
                if (tooltipsObject is CPList)
                {
                    CPList ItemList = (CPList)tooltipsObject;
                    if(ItemList.Count > 0)
                    {
                        TreeMapItemData item = (TreeMapItemData)ItemList[0];
                        return item.Name;
                        
                    }
                }
                else
                {

                    TreeMapItemData item = (TreeMapItemData)tooltipsObject;              
                    return item.Name;
                }
            }

            return "";
        }

        /// <summary>
        /// Checks that the node, or its parent for a child, is present in the latest data before
        /// returning the node's own Row; otherwise -1.
        /// </summary>
        protected override int GetRowIndex(object tooltipsObject)
        {
            if (tooltipsObject != null)
            {
                TreeMapItemData itemData = null;
                if (tooltipsObject is CPList)
                {
                    CPList itemList = (CPList)tooltipsObject;
                    if (itemList.Count > 0)
                    {
                        itemData = (TreeMapItemData)itemList[0];

                    }
                }
                else
                {
                    itemData = (TreeMapItemData)tooltipsObject;
                }
                if (itemData != null)
                {
                    string dataId = itemData.ParentDataId != null ? itemData.ParentDataId : itemData.DataId;

                    for (int i = 0; i < _treeMapData.Count; i++)
                    {
                        if (((TreeMapItemData)_treeMapData[i]).DataId.Equals(dataId))
                        {
                            return itemData.Row;
                        }
                    }
                }
            }


            return -1;
        }

        public override void StateChanged()
        {      
            // Pending hover interactions are cleared before the base class handles the new state.
            StartClearInstantInteractionsTimer();

            base.StateChanged();
				//Members required for rendering (primarily animations)
				if (IsMaximized && IsExporting)
				{
					this.Flush();
				}
        }
        /// <summary>
        /// The hovered node comes from the treemap's current interaction item rather than from x
        /// and y; with no such item the list is empty.
        /// </summary>
        protected override CPList GetTooltipItemsAtPoint(double x, double y)
        {
            CPList tooltipItems = new CPList();
            TreeMapItemData hoveredItem = _treemap.GetInteractionItem();
            if (hoveredItem == null)
            {
                return tooltipItems;
            }
            tooltipItems.Add(hoveredItem);
            return tooltipItems;
        }

        /// <summary>
        /// Shifts plot-area coordinates by the treemap's plot origin to get chart-relative
        /// coordinates.
        /// </summary>
        protected override NativePoint GetChartRelativePointFromPlotAreaPoint(float x, float y)
        {
            NativePoint origin = _treemap.GetPlotAreaOrigin();

            NativePoint result = new NativePoint(origin.X + x, origin.Y + y);
            return result;
        }
    }

}
