/*
 * Renders a choropleth map widget: once settings are applied and data is reloaded, it waits for
 * the map file store and for the localization file of the data locale, then turns the data table
 * into per-shape mappings keyed by localized, upper-cased shape names and hands them to the native
 * map. Two flags coordinate the asynchronous parts. The map's ready callback redraws only if data
 * was already processed, and the data callback redraws only if the map is ready, so whichever
 * finishes last triggers the update. Column 0 of the table is the shape key and each later column
 * is a value series, coloured from the theme palette. Pointer events feed map items into the base
 * class's tooltip and adorner machinery, and settings.Regions tracks the drill-down path.
 */
using System;
using System.Windows;
using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk;
using Reveal.UI.Controls;
using System.Windows.Media;
using Infragistics.Reveal;
using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Infragistics
{    
    /// <summary>
    /// Setup must run before ApplyTheme, ApplySettings, SizeChanged and the data methods, because
    /// all of them use Map without a null check and Setup is where Map is created.
    /// </summary>
    public class ChoroplathMapVisualization : BaseVisualization
    {
        /// <summary>
        /// Native map view that every override delegates to; it stays null until Setup runs.
        /// </summary>
        protected CPGeographicMap Map;

        /// <summary>
        /// Read from the widget in ApplySettings; ProcessData reads it without a null check, so
        /// ApplySettings must come before any data processing.
        /// </summary>
        public ChoroplethMapVisualizationSettings settings;
        /// <summary>
        /// -1 means no key column; ProcessData sets it to 0, and the tooltip code reads it back as
        /// the label column.
        /// </summary>
        public int shapeKeyColumnIndex;
        /// <summary>
        /// First value column, 1 after ProcessData when the table has at least two columns and -1
        /// otherwise. Series indexes from the map are turned back into colour offsets by
        /// subtracting it.
        /// </summary>
        public int valueStartColumnIndex;
        public int valueColumnCount;
        /// <summary>
        /// Data locale from settings, or the current supported locale when settings leave it empty;
        /// it selects the localization file used to translate shape keys.
        /// </summary>
        public string dataLocale;

        /// <summary>
        /// True only after CreateChoroplethNative has run on real data; the map-ready callback uses
        /// it to decide whether to call Update.
        /// </summary>
        private bool _dataProcessed;
        /// <summary>
        /// Set once the map reports ready; the data callback calls Update only when it is set.
        /// </summary>
        private bool _browserReady;

        /// <summary>
        /// Resolved ColorBasedOn setting, read for each row by GetPrimaryColumnIndex to decide
        /// whether the highest or the lowest series value wins.
        /// </summary>
        ChoroplethMapColorType _mapColorBasedOn;

        public ChoroplathMapVisualization(string contextId) : base(contextId)
        {
            // Prepares the shared map file store that ReloadData and ProcessData later wait on
            // through WhenReady.
            MapFileDataStore.Initialize();
        }

        public override void Setup()
        {
            base.Setup();

            Map = new CPGeographicMap(this.ContextId);
            _browserReady = false;
            // Column indexes start at -1 so nothing treats column 0 as the key before ProcessData
            // has inspected the table.
            shapeKeyColumnIndex = -1;
            valueStartColumnIndex = -1;
       
            // If data processing finished before the map was ready, the ready callback draws now.
            // Adorner handlers are hooked only at this point, and the flag is set last so that
            // later data processing calls Update itself.
            Map.OnMapReady(new ExecutionBlock(() => {
                if (_dataProcessed)
                {
                    Map.Update();
                }

                HookupAdornerEvents();
                _browserReady = true;
            }));        

            AddSubview(Map);
            
            // A click passes true for the click argument, which gives a sticky tooltip and the
            // stronger highlight in InvalidateAdornments.
            Map.AddViewClicked(new PointExecutionBlock((double x, double y) => {
                CPList itemsAtPoint = Map.GetItemsAtPoint((float) x, (float) y, true);
                // Removes items that carry no tooltip data before adorners are built from the
                // list.
                RemoveNullTooltipObjects(itemsAtPoint);
                CreateAndDisplayAdorners(itemsAtPoint, x, y, true);
            }));
            
        }

        public override void ApplyTheme()
        {
            base.ApplyTheme();
            
            DashboardTheme theme = Theme;
            
            Map.Font = CurrentTheme.RegularFont.Source;
            // Map text uses the foreground colour at the theme's 80 percent opacity.
            Map.FontColor = theme.ResolveNativeColor(theme.ForegroundColor.TransitionAlpha(DashboardTheme.OPACITY_80));
            Map.LabelMaxFontSize = (float) CurrentTheme.FontSizeBody;
            Map.LabelMinFontSize = (float) CurrentTheme.FontSizeSecondary;
            Map.LegendFontSize = CurrentTheme.FontSizeBody;

            // Hover tooltips are on only when a wrapper exists, it has a delegate, and the
            // delegate enables them; without a wrapper they are off.
            var delegate_ = this.WidgetWrapper == null ? null : WidgetWrapper.WidgetDelegate;
            this.Map.DisplayTooltips = delegate_ != null && delegate_.HoverTooltipsEnabled();
        }

        public override void ApplySettings()
        {
            base.ApplySettings();

            settings = (ChoroplethMapVisualizationSettings) WidgetWrapper.Widget.VisualizationSettings;
            dataLocale = String.IsNullOrEmpty(settings.DataLocale) ? EMLocalizationHelper.GetCurrentSupportedLocale() : settings.DataLocale;

            // Regions is normalized here: a null list becomes empty, and an empty list is seeded
            // with Region. When Region is set, Regions[0] is therefore the top-level region that
            // DrillUp never removes.
            if (settings.Regions == null)
            {
                settings.Regions = new System.Collections.Generic.List<string>();
            }
            
            if (settings.Regions.Count == 0 && settings.Region != null)
            {
                settings.Regions.Add(settings.Region);
            }

            Map.LegendFontSize = CurrentTheme.FontSizeBody;
            // The legend sits at the right or is hidden entirely.
            Map.LegendLocation = settings.ShowLegends ? LegendLocation.Right : LegendLocation.None;
            Map.SetLabelVisibility(VisualizationHelper.GetChoroplethLabelVisibility(settings.LabelVisibility));
            Map.SetLabelStyle(VisualizationHelper.GetChoroplethLabelStyle(settings.LabelStyle));

            // Labels drawn outside shapes use the foreground colour and labels inside shapes use
            // the widget background, both fully opaque, so inside labels contrast with the filled
            // shapes.
            Map.OutsideLabelColor = Theme.ForegroundColor.TransitionAlpha(1);
            Map.InsideLabelColor = Theme.WidgetBackgroundColor.TransitionAlpha(1);
            
            _mapColorBasedOn = VisualizationHelper.ResolveMapColorType(settings.ColorBasedOn);
            Map.SetMapColorBasedOn(_mapColorBasedOn);

            Map.SetDataLocale(dataLocale);
            Map.ClearBackgroundContent();

        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            MeasureView(Map, 0, 0, w, h);
        }

        protected override void ReloadData()
        {
            base.ReloadData();
            
            // Cleared first so the map-ready callback cannot call Update while new data is still
            // pending.
            _dataProcessed = false;
            // Two waits are nested: the file store must be ready, then the localization file for
            // dataLocale (with "en" as the second argument) must be available locally. Only then
            // is ProcessData called, because it looks that file up synchronously.
            MapFileDataStore.WhenReady("", new ExecutionBlock(() => {
                MapFileDataStore.Instance.GetLocalizationInfo(dataLocale, "en").WhenLocalFileAvailable(new ExecutionBlock(() => {
                    ProcessData();
                }));
            }));
        }
        
        protected virtual void ProcessData() {

            // With no wrapper or no data nothing is drawn, and _dataProcessed stays false.
            if (this.WidgetWrapper == null || this.WidgetWrapper.Data == null)
            {
                return;
            }

            DataTableResult data = this.WidgetWrapper.Data;
            // Legend items are cleared before the region check so a stale legend does not survive
            // an early return.
            Map.ClearLegendItems();

            //For now, don't accept a map visualization without a region specified
            if (String.IsNullOrEmpty(settings.Region)) {
                return;
            }

            int drillDownLevel = ReportPlus.DataLayer.DashboardModelUtils.GetCurrentDrillDownLevel(this.WidgetWrapper.Widget);
            string dataSourceId = null;

            // While the drill level is below the number of stored regions, the last stored region
            // is used; for example, Regions = [A, B] at level 1 gives B. Deeper levels take the id
            // from the last of the drill label parts and cast it to string.
            if (drillDownLevel < settings.Regions.Count)
            {
                int numDrills = settings.Region != null ? settings.Regions.Count : 0;
                
                if (numDrills == 0)
                {
                    dataSourceId = settings.Region;
                }
                else
                {
                    dataSourceId = settings.Regions[numDrills - 1];
                }
            }
            else
            {
                List<object> dataLabelProperties = DataSpevelviDex.GetDrillLabelParts(ContextId, WidgetWrapper.Widget.VisualizationDataSpec, WidgetWrapper.Widget.Title, WidgetWrapper.Data);
                dataSourceId = (string) dataLabelProperties[dataLabelProperties.Count - 1];
            }

            int columnCount = data.Table.ColumnCount;

            shapeKeyColumnIndex = 0;
            valueStartColumnIndex = -1;
            valueColumnCount = 0;
            // Column 0 is always the shape key; every further column is a value series. With one
            // column the value count is zero, so the no-data path below is taken.
            if (columnCount >= 2)
            {
                valueStartColumnIndex = 1;
                valueColumnCount = columnCount - 1;

                // The marker range comes from the first value column; a null result leaves the
                // previous Min and Max on the map.
                MinMaxRange minMax = DataTableResultHelper.FindMinMax(data, valueStartColumnIndex, false);
                if (minMax != null)
                {
                    Map.MarkerMinValue = minMax.Min;
                    Map.MarkerMaxValue = minMax.Max;
                }
            }

            // shapeKeyColumnIndex is 0 at this point, so in practice only a table with no value
            // columns takes this branch. It draws the bare region with a single No Data legend
            // item and returns without setting _dataProcessed.
            if (shapeKeyColumnIndex < 0 || valueColumnCount == 0)
            {
                MapFileDataStore.WhenReady("", new ExecutionBlock(() => {
                    Map.AddLegendItem(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LegendNoData), -1, false);
                    Map.CreateChoroplethNative(settings.Region, -1, 0, data.Table, null);
                }));
                return;
            }

            //Determine the type of the colorization and grab the correct colors depending upon type and number of groupings
            var colorizationType = WidgetWrapper.Data.Table.ColumnCount > 2
                ? MapColorizationType.CategoryGrouping
                : VisualizationHelper.GetColorizationType(settings.ColorizationStyle);

            // The colorization type is stored on the map because GetPrimaryColumnIndex and
            // ExtractToolTipInfo read it back from Map rather than recomputing it.
            Map.ColorizationType = colorizationType;
            
            DashboardTheme theme = DashboardThemeManager.Manager(ContextId).GetTheme(this.WidgetWrapper.ThemeId);
            // The resolved index wraps into the palette; for example, index 9 with 8 chart colours
            // gives 1.
            int colorIndex = settings.GetResolvedColorIndex() % theme.ChartColors.Length;

            int[] colorsArray=Array.Empty<int>();

            switch (colorizationType) {
                case MapColorizationType.CategoryGrouping:
                    // Grouping always prepares 50 brushes, each resolved from the palette start
                    // colorIndex plus its grouping index i.
                    int shapeCount = 50;
                    colorsArray = new int[shapeCount];
                    for (int i = 0; i < shapeCount; i++)
                    {
                        colorsArray[i] = VisualizationHelper.ResolveBrushForIndex(theme, colorIndex, i);
                    }
                    break;
                case MapColorizationType.Interpolation:
                    // Interpolate between first color and secondary color
                    colorsArray = new[] { theme.ChartColors[colorIndex], theme.ChartColors[(colorIndex + 1) % theme.ChartColors.Length] };
                    break;
                case MapColorizationType.Single:
                default:
                    //Everything is the same color so just clip to the first one
                    colorsArray = new[] { theme.ChartColors[colorIndex] };
                    break;
            } 

            Map.Colors = colorsArray;
            
            if (valueStartColumnIndex != -1)
            {

                if (colorizationType == MapColorizationType.RangeOfValues || colorizationType == MapColorizationType.Interpolation)
                {
                    Map.LegendTitle = DataTableResultHelper.GetLabelForColumnAtIndex(data, valueStartColumnIndex);
                }

                // Formatting of the first value column is copied onto the map, and
                // ExtractToolTipInfo later formats every tooltip value with these same map
                // properties.
                NumberFormattingSpec spec = DataTableResultHelper.ResolveNumberSpec(DataTableResultHelper.GetColumnAtIndex(data, valueStartColumnIndex));
                Map.ValueMKFormat = spec.MKFormat;
                Map.ValueFormatType = VisualizationHelper.ResolveFormattingType(spec.FormatType);
                // A null currency symbol becomes "$"; only NegParens gives parentheses, and every
                // other negative format gives a dash.
                Map.ValueCurrencySymbol = spec.CurrencySymbol == null ? "$" : spec.CurrencySymbol;
                Map.ValueNegativeNumberMode = spec.NegativeFormat == DashboardNegativeFormatType.NegParens ? FormatSettingsNegativeNumberMode.Parentheses : FormatSettingsNegativeNumberMode.Dash;
                Map.ValueUseGroupingSeperator = spec.ShowGroupingSeparator;
                Map.ValueDecimalDigits = spec.DecimalDigits;
                Map.ValueFormatLocale = spec.Locale;
            }

            // One legend item per value series, indexed 0 upward, which matches the fill offsets
            // used in the tooltips.
            for (int i = 0; i < valueColumnCount; i++)
            {
                string legendTitle = DataTableResultHelper.GetLabelForColumnAtIndex(data, valueStartColumnIndex + i);
                Map.AddLegendItem(legendTitle, i, false);
                
            }
        
            // Read synchronously, since ReloadData only calls ProcessData after this localization
            // file is available.
            MapLocalizationFileInfo mapLocalizationInfo = MapFileDataStore.Instance.GetLocalizationInfo(dataLocale, "en");
            CPDictionary mappingDictionary = new CPDictionary();
         

            // Rows with a null shape key are skipped; any other key is cast to string.
            for (int i = 0; i < data.Table.RowCount; i++)
            {
                object shapeKeyVal = data.Table.GetCell(i, shapeKeyColumnIndex).Value;
                if (shapeKeyVal == null)
                { 
                    continue;
                }
                string shapeKey = (string)shapeKeyVal;

                int mapColorCol = GetPrimaryColumnIndex(data.Table, i);
                
                object primaryVal = mapColorCol >= 0 ? DataTableResultHelper.GetCellValue(data, i, mapColorCol) : null;
                // A missing primary value, or a tie (-2) or all-null (-1) result, is stored as
                // NaN.
                double primaryValValue = primaryVal != null ? (double) primaryVal : Double.NaN;

                string localeTranslation = mapLocalizationInfo.GetLocalizedText(shapeKey).ToUpper();
                // Entries are keyed by the localized, upper-cased name; when two rows translate to
                // the same name, the later row overwrites the earlier one.
                mappingDictionary[localeTranslation] = new ShapeMapping(shapeKey, i, mapColorCol, primaryValValue);
            }
            
            // Legend index -1 marks No Data and -2 marks Tie; -2 matches the tie result of
            // GetPrimaryColumnIndex.
            Map.AddLegendItem(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LegendNoData), -1, false);
            Map.AddLegendItem(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LegendTie), -2, false);

            // The native choropleth is built once the store is ready. It is redrawn immediately
            // only if the map is already ready; otherwise the ready callback redraws it because
            // _dataProcessed is then true.
            MapFileDataStore.WhenReady("", new ExecutionBlock(() => {
                Map.CreateChoroplethNative(dataSourceId, valueStartColumnIndex, valueColumnCount, data.Table, mappingDictionary);
                
                if (this._browserReady)
                {
                    Map.Update();
                }
                
                _dataProcessed = true;
            }));
         
        }

        /// <summary>
        /// Picks the column that colours a row. Outside category grouping, and with a single
        /// series, it is the first value column. Otherwise null cells are skipped, the first
        /// non-null value becomes the candidate, an equal later value flags a tie, and a strictly
        /// better value under Highest or Lowest replaces the candidate and clears the flag. It
        /// returns -2 on a surviving tie and -1 when every cell is null.
        /// </summary>
        private int GetPrimaryColumnIndex(IDataTable table, int rowIndex)
        {
            if (Map.ColorizationType == MapColorizationType.CategoryGrouping)
            {
                if (valueColumnCount == 1) {
                    return valueStartColumnIndex;
                }
                bool isSnap = false;
                int valIndex = -1;
                double val =  double.NaN;
                for (int i = 0; i < valueColumnCount; i++)
                {
                    object xval = table.GetValue(rowIndex, valueStartColumnIndex + i);
                    if (xval == null)
                    {
                        continue;
                    }
                    if (valIndex == -1)
                    {
                        val = (double) xval;
                        valIndex = valueStartColumnIndex + i;
                    }
                    else
                    {
                        double xDouble = (double) xval;
                        // Worked example under Highest: values 3, 5, 5 end as a tie and return -2,
                        // while 5, 5, 7 flag a tie that 7 then clears, returning 7's column. Any
                        // other color type only detects ties and never replaces the first
                        // candidate.
                        if (val == xDouble)
                        {
                            isSnap = true;
                        }
                        else
                        {
                            switch (_mapColorBasedOn)
                            {
                                case ChoroplethMapColorType.Highest:
                                    if (xDouble > val)
                                    {
                                        valIndex = valueStartColumnIndex + i;
                                        val = xDouble;
                                        isSnap = false;
                                    }
                                    break;

                                case ChoroplethMapColorType.Lowest:
                                    if (xDouble < val)
                                    {
                                        valIndex = valueStartColumnIndex + i;
                                        val = xDouble;
                                        isSnap = false;
                                    }
                                    break;

                            }
                            
                        }
                    }
                }

                if (isSnap)
                {
                    return -2;
                }
                else
                {
                    return valIndex;
                }
                
            }
            else
            {
                return valueStartColumnIndex;
            }
        }

        public void HookupAdornerEvents()
        {
            // Hover and touch movement over the map shows the hover adorners.
            Map.AddUpdateAdornmentsHandler(new PointBoolExecutionBlock((double x, double y, bool isTouch) => {
                DispatchShowHoverAdorners(x, y, isTouch);
            }));

            // Leaving the canvas starts the timer that clears instant interactions, unless a click
            // tooltip is showing and should stay.
            Map.AddCanvasMouseLeaveHandler(new PointBoolExecutionBlock((double x, double y, bool isTouch) => {
                if (!_isClickTooltip)
                {
                    StartClearInstantInteractionsTimer();
                }
            }));

            // With instant hover interactions on, lifting a touch shows the adorners the same way
            // a click does, passing true for both flags.
            Map.AddUpdateAdornmentsOnTouchUpHandler(new PointExecutionBlock((double x, double y) => {
                if (_useInstantHoverInteractions)
                {
                    CPList itemsAtPoint = Map.GetItemsAtPoint((float)x, (float)y, true);
                    RemoveNullTooltipObjects(itemsAtPoint);
                    CreateAndDisplayAdorners(itemsAtPoint, x, y, true, true);
                }
            }));

        }

        private void DispatchShowHoverAdorners(double x, double y, bool isTouch)
        {
            ShowHoverAdorners(x, y, isTouch);
        }
        
        /// <summary>
        /// Turns the map's tooltip items into popup rows. The first item with a real row adds a
        /// header row showing the shape key. Each item with a real row adds a row for its series
        /// value, formatted with the map's formatting properties. An item with a negative index
        /// adds only its title, and only when it is first. A non-list or empty input returns null.
        /// </summary>
        protected override CPList ExtractToolTipInfo(object tooltipsObject)
        {
            if (tooltipsObject is CPList && ((CPList) tooltipsObject).Count > 0)
            {
                CPList toolTipPopupItems = new CPList();
                int primaryColIndex = -1;

                for (int i = 0; i < ((CPList) tooltipsObject).Count; i++)
                {
                    TooltipItem nativeItem = (TooltipItem) ((CPList) tooltipsObject)[i];
                    // This holds the key column label for the header row and is overwritten with
                    // the series column label below.
                    string nameLabel = this.WidgetWrapper.Data.Table.GetColumn(shapeKeyColumnIndex).Label;

                    if (nativeItem.index >= 0)
                    {
                        if (i == 0)
                        {
                            string value = DataTableResultHelper.GetCellFormattedValue(this.WidgetWrapper.Data, nativeItem.index, shapeKeyColumnIndex);
                            toolTipPopupItems.Add(new TooltipPopupItem(base.ContextId, nameLabel, value, -1, null, null, true));

                            if (Map.ColorizationType == MapColorizationType.CategoryGrouping)
                            {
                                // Computed once from the first item's row, so every series row can
                                // check whether it is the column that coloured the shape.
                                primaryColIndex = GetPrimaryColumnIndex(this.WidgetWrapper.Data.Table, nativeItem.index);
                            }
                        }

                        int seriesIndex = nativeItem.seriesIndex;
                        nameLabel = this.WidgetWrapper.Data.Table.GetColumn(seriesIndex).Label;
                        string valueStr = ChartsUtility.LabelForValue(nativeItem.value, Map.ValueMKFormat, Map.ValueNegativeNumberMode, Map.ValueFormatType, Map.ValueDecimalDigits, Map.ValueUseGroupingSeperator, Map.ValueCurrencySymbol, Map.ValueFormatLocale);
                        int color = -1;
                        bool isPrimary = false;
                        if (Map.ColorizationType == MapColorizationType.CategoryGrouping)
                        {
                            // The fill index is the series offset; for example, column 3 with
                            // values starting at column 1 uses fill 2. In grouping mode the
                            // primary column's row is bolded.
                            color = Map.GetFill(seriesIndex - valueStartColumnIndex);
                            isPrimary = (primaryColIndex == seriesIndex);
                        }

                        TooltipPopupItem item = new TooltipPopupItem(base.ContextId, nameLabel, valueStr, color, null, null, LegendIconShape.Circle, false);
                        item.UseBoldFont = isPrimary;

                        toolTipPopupItems.Add(item);
                    }
                    else if (i == 0)
                    {
                        toolTipPopupItems.Add(new TooltipPopupItem(base.ContextId, nameLabel, nativeItem.title, -1, null, null, true));
                    }

                }


                return toolTipPopupItems;
            }

            return null;
        }

        /// <summary>
        /// A negative column, such as the tie or all-null result, suppresses the tooltip. When a
        /// hook is set, it receives the target cell plus every cell of the row and decides; without
        /// a hook the tooltip is shown.
        /// </summary>
        protected override TooltipShowingResult InterceptTooltipShowing(int rowIndex, int colIndex)
        {
                if (colIndex < 0)
                {
                    // If we don't recognize the shape give up trying to by the cell at the particular column
                    return new TooltipShowingResult(false, null);
                }
                if (TooltipShowingBlock != null)
                {
                    RVDataCell targetCell = CreateDataCell(this.WidgetWrapper.Data, rowIndex, colIndex);
                    int cc = DataTableResultHelper.GetColumnCount(this.WidgetWrapper.Data);
                    RVDataCell[] rowCells = new RVDataCell[cc];
                    for (int i = 0; i < cc; i++)
                    {
                        rowCells[i] = CreateDataCell(this.WidgetWrapper.Data, rowIndex, i);
                    }
                    return TooltipShowingBlock(this.WidgetWrapper.Widget, targetCell, rowCells);
                }
            
              return new TooltipShowingResult(true, null);
        
        }

    
        protected override CPList GetTooltipItemsAtPoint(double x, double y)
        {
            return Map.GetItemsAtPoint((float)x, (float)y, false);
        }

        protected override bool UseTooltipHeader()
        {
            //Choropleth map has no headers on hover tooltips since it is very "slider heavy" to clutter the tooltip with this info
            return false;
        }

        protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y)
        {
            if (tooltipsObject is CPList && ((CPList)tooltipsObject).Count > 0)
            {
                NativeRect rect = ((TooltipItem)((CPList)tooltipsObject)[0]).bounds;
                // The primary tooltip is anchored just right of the first item's bounds and
                // vertically centred on them; without items it falls back to the pointer position.
                return new NativePoint((float)(rect.X + rect.Width + TOOLTIP_OFFSET), rect.Y + rect.Height / 2);
            }
            else
            {
                return new NativePoint((float)x, (float)y);
            }
        }

        protected override NativePoint GetSecondaryTooltipOriginPoint(object tooltipsObject, double x, double y)
        {
            if (tooltipsObject is CPList && ((CPList)tooltipsObject).Count > 0)
            {
                NativeRect rect = ((TooltipItem)((CPList)tooltipsObject)[0]).bounds;
                // The secondary tooltip mirrors the primary one on the left side of the same
                // bounds.
                return new NativePoint((float)(rect.X - TOOLTIP_OFFSET), rect.Y + rect.Height / 2);
            }
            else
            {
                return new NativePoint((float)x, (float)y);
            } 
        }

        public override void ClearAdornments(bool animate)
        {
            // The map's focused shape is cleared before the base class clears its own adornments.
            Map.ClearFocusedShape();
            base.ClearAdornments(animate);
        }

        protected override void InvalidateAdornments(object items, double x, double y, bool isClick)
        {
            //if we have mouse move over something, display the focus ring with a tooltip.  if clicked, show a bolder highlight for a sticky tooltip
            if (items is CPList && ((CPList)items).Count > 0)
            {
                // Hover draws the focus ring (first flag) and a click draws the stronger highlight
                // (second flag). An empty or non-list input clears both.
                Map.UpdateFocusedRecord(!isClick, isClick);
            }
            //if we don't have a mouse over value, treat this event as a mouse off value and clear actions.  This can happen when we intercept tooltip
            else
            {
                Map.UpdateFocusedRecord(false, false);
            }
           
        }

        protected override bool CanDrillDown(IDataTableResult data, int colIndex, int rowIndex)
        {
            // Drilling is allowed only when the map reports a next data source, on top of the base
            // class's own check.
            return base.CanDrillDown(data, colIndex, rowIndex) && Map.GetDrillDownDataSource() != null;
        }

        protected override void DrillDown(int colIndex, int rowIndex)
        {
            MapDataSourceInfo nextSource = Map.GetDrillDownDataSource();

            if (nextSource != null)
            {
                ClearAdornments(false);
                // The next source id is appended before base.DrillDown so that the following
                // ProcessData, which reads the last entry of Regions, draws the deeper region.
                settings.Regions.Add(nextSource.Id);    
            }

            base.DrillDown(colIndex, rowIndex);
        }

        public override bool CanDrillDown()
        {
            return base.CanDrillDown() && Map.GetDrillDownDataSource() != null;
        }

        public override void DrillUp(int levels)
        {
            base.DrillUp(levels);
            if (settings.Regions != null)
            {
                // Removes up to the given number of levels from the end of Regions but never the
                // first entry; for example, [A, B, C] with levels 5 leaves [A].
                for (int i = levels, c = settings.Regions.Count; i > 0 && c > 1; i--)
                {
                    c--;
                    settings.Regions.RemoveAt(c);
                }

            }
        }


        protected override int GetRowIndex(object tooltipsObject)
        {
            if (tooltipsObject is CPList && ((CPList)tooltipsObject).Count > 0)
            {
                // The row index of the first tooltip item, or -1 when there are no items.
                return ((TooltipItem)((CPList)tooltipsObject)[0]).index;
            }
            else
            {
                return -1;
            }
        }

        protected override string GetTooltipTitle(object tooltipsObject)
        {
            if (tooltipsObject is CPList && ((CPList)tooltipsObject).Count > 0)
            {
                TooltipItem tooltip = (TooltipItem) ((CPList) tooltipsObject)[0];
                int rowIndex = tooltip.index;

                //Some entries, like the "data has multiple regions", use the sentinel row index -1.  In this case just return the supplied title.
                if(rowIndex < 0) {
                    return tooltip.title;
                }

                //It is a space filler so don't return anything
                if (tooltip.isSpacer) {
                    return "";
                }

                // Regular entries are titled with the formatted shape key of their row.
                return DataTableResultHelper.GetCellFormattedValue(this.WidgetWrapper.Data, rowIndex, GetLabelColumnIndex());
            }
            else
            {
                return "";
            }
        }

        protected override string GetTooltipParentTitle(object tooltipsObject)
        {
            // The parent title comes from the map's current drill-down title.
            return Map.GetDrillDownTitle();
        }

        protected override int GetLabelColumnIndex()
        {
            return shapeKeyColumnIndex;
        }
        
        protected override bool CanShowTooltips()
        {
            // Mirrors the hover setting computed in ApplyTheme.
            return Map.DisplayTooltips;
        }

        public override void Flush()
        {
            Map.Flush();
        }

        public override bool IsReadyToRender()
        {
            return Map.IsReadyToRender();
        }
        
    }
}
