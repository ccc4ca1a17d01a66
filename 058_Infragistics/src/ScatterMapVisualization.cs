/*
 * Turns a tabular data result into scatter and heat series on a geographic map control, and drives
 * hover, click and touch tooltips over the drawn points. Setup creates the map and wires its
 * callbacks. ApplySettings, ApplyTheme and RefreshSettings push settings and theme values onto it.
 * ReloadData defers to ProcessData, which reads the result columns in a fixed order (latitude and
 * longitude, then the optional label, color and radius fields) and builds the series row by row.
 * The flags _dataProcessed and _browserReady make sure that Map.Update runs after both the map is
 * ready and the data is built, whichever finishes last.
 */
using CJK;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;
namespace Infragistics
{
    public class ScatterMapVisualization : BaseVisualization
    {
        /// <summary>
        /// Map view created in Setup; nearly every other member dereferences it, so Setup has to
        /// run before any of them.
        /// </summary>
        protected CPGeographicMap Map;

        /// <summary>
        /// Stored by ApplySettings and cast to ScatterMapVisualizationSettings by ProcessData,
        /// UpdateColors and the zoom handler, so ApplySettings must have run before data is
        /// processed or colors are refreshed.
        /// </summary>
        public Infragistics.ReportPlus.DashboardModel.GeoMapBaseVisualizationSettings settings;

        public Infragistics.ReportPlus.DashboardModel.DashboardMapVisualizationType mapType;

        /// <summary>
        /// Set by ProcessData from the data spec's IsSingleLocationField flag, and decides which
        /// leading result columns hold the location.
        /// </summary>
        public Infragistics.ReportPlus.DashboardModel.DashboardMapLocationType locationType;

        public string geoLocationColumnName;

        /// <summary>
        /// These column positions hold -1 when the field is absent; ProcessData resets them all and
        /// then assigns them in the order the columns appear in the result.
        /// </summary>
        public int geoLocationColumnIndex;

        public int latColumnIndex;

        public int lngColumnIndex;

        /// <summary>
        /// Read by GetLabelColumnIndex and GetTooltipTitle to look up a row's label cell; -1 when
        /// the spec has no label field.
        /// </summary>
        public int labelColumnIndex;

        public int valueColumnIndex;

        public int radiusColumnIndex;

        public int categoryColumnIndex;

        /// <summary>
        /// Set from outside this class. In ProcessData, true adds a heat series, and the marker
        /// series is then built only if heatMapWithMarkers is also true.
        /// </summary>
        public bool isHeatMap;

        public bool heatMapWithMarkers;

        /// <summary>
        /// Cleared by ReloadData and set at the end of ProcessData, so the map-ready callback calls
        /// Update only when finished series exist.
        /// </summary>
        bool _dataProcessed;

        /// <summary>
        /// Set once the map reports ready; ProcessData calls Map.Update only after this, and
        /// otherwise leaves the update to the ready callback.
        /// </summary>
        bool _browserReady;

        public ScatterMapVisualization(string contextId) : base(contextId) { }

        public override void Setup()
        {
            base.Setup();
            // The map must exist before any callback is registered on it, because each
            // registration is a call on this instance.
            this.Map = new CPGeographicMap(this.ContextId);
            // When the map is brought to the front, this runs the same lookup, null-filter and
            // adorner display steps as a view click, but at point (0, 0).
            this.Map.BringMapToFront(new ExecutionBlock(() =>
            {
                CPList items = this.Map.GetItemsAtPoint(0, 0, true);
                this.RemoveNullTooltipObjects(items);
                this.CreateAndDisplayAdorners(items, 0, 0, true);
            }));
            // Zoom changes are written into the settings only while editing. The stored
            // ZoomRectangle is what ProcessData later hands to SetInitialZoomRect, so an editor
            // zoom becomes the starting view.
            this.Map.RegisterZoomChanged(new ObjectBlock(o =>
            {
                if (this.IsInEditorView)
                {
                    ((ScatterMapVisualizationSettings)this.settings).ZoomRectangle = (Infragistics.ReportPlus.DashboardModel.DashboardRectangle)o;
                }
            }));

            // All seven indexes start at -1 so that tooltip code running before the first
            // ProcessData sees every column as absent.
            this._browserReady = false;
            this.geoLocationColumnIndex =
                this.radiusColumnIndex =
                this.latColumnIndex =
                this.lngColumnIndex =
                this.labelColumnIndex =
                this.valueColumnIndex =
                this.categoryColumnIndex = -1;

            // If data was processed before the map became ready, ProcessData skipped its own
            // Update call, so it is made here. Adorner handlers are hooked only once the map is
            // ready, and this happens on each ready event.
            this.Map.OnMapReady(new ExecutionBlock(() =>
            {
                if (this._dataProcessed)
                {
                    this.Map.Update();
                }
                this.HookupAdornerEvents(this.Map);
                this._browserReady = true;
            }));
            this.AddSubview(this.Map);

            // A click looks up the items at the clicked point with the same flag as the
            // bring-to-front handler and shows them as click adorners.
            this.Map.AddViewClicked(new PointExecutionBlock((x, y) =>
            {
                CPList items = this.Map.GetItemsAtPoint((float)x, (float)y, true);
                this.RemoveNullTooltipObjects(items);
                this.CreateAndDisplayAdorners(items, x, y, true);
            }));
        }

        /// <summary>
        /// Re-reads the widget's current settings. The value brush scale is rebuilt only when
        /// UpdateColors reports a palette change, and the map's current ColorizationType (set by
        /// the last ProcessData) picks the palette.
        /// </summary>
        public override void RefreshSettings()
        {
            base.RefreshSettings();

            ScatterMapVisualizationSettings scatterSettings = (ScatterMapVisualizationSettings)this.WidgetWrapper.Widget.VisualizationSettings;
            bool hasChangedColors = this.UpdateColors(this.Map.ColorizationType, scatterSettings);
            if (hasChangedColors)
            {
                this.Map.UpdateValueBrushScale();
            }
            this.Map.UpdateThreshold(scatterSettings.ZoomThreshold, true);
            this.Map.UpdateLegendVisibility(scatterSettings.ShowLegends, true);
            this.RefreshTileProvider(scatterSettings);
        }

        /// <summary>
        /// Besides pushing display options to the map, this stores the settings in the field that
        /// ProcessData and UpdateColors read, so it must precede any data load.
        /// </summary>
        public override void ApplySettings()
        {
            base.ApplySettings();

            ScatterMapVisualizationSettings scatterSettings = (ScatterMapVisualizationSettings)this.WidgetWrapper.Widget.VisualizationSettings;
            this.settings = scatterSettings;
            this.Map.MapVisualizationType = MapType.Scatter;
            this.RefreshTileProvider(scatterSettings);
            this.Map.LegendFontSize = CurrentTheme.FontSizeBody;
            this.Map.UpdateLegendVisibility(scatterSettings.ShowLegends, false);
            this.Map.UseDifferentMarkerShapes = scatterSettings.UseDifferentMarkers;
            // Reference shapes are switched on unconditionally for this visualization type.
            this.Map.SetAlwaysShowReferenceShapes(true);
        }

        /// <summary>
        /// Uses the theme foreground at 80 percent opacity for map text. Label sizes span from the
        /// secondary to the body font size.
        /// </summary>
        public override void ApplyTheme()
        {
            base.ApplyTheme();
            DashboardTheme theme = Theme;
            this.Map.Font = CurrentTheme.RegularFont.Source;
            this.Map.FontColor = theme.ResolveNativeColor(ColorUtility.TransitionAlpha(
                theme.ForegroundColor,
                DashboardTheme.OPACITY_80));
            this.Map.LabelMaxFontSize = (float)CurrentTheme.FontSizeBody;
            this.Map.LabelMinFontSize = (float)CurrentTheme.FontSizeSecondary;
            this.Map.LegendFontSize = CurrentTheme.FontSizeBody;
            // Tooltips are enabled only when a wrapper and its delegate exist and the delegate
            // reports hover tooltips on; a null wrapper or delegate turns them off.
            WidgetDelegate proxy = this.WidgetWrapper == null ? null : this.WidgetWrapper.WidgetDelegate;
            this.Map.DisplayTooltips = proxy != null && proxy.HoverTooltipsEnabled();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // The map fills the whole widget area from its top-left corner.
            this.MeasureView(this.Map, 0, 0, w, h);
        }

        protected override void ReloadData()
        {
            base.ReloadData();
            // The flag is cleared before the deferred work starts, so a map-ready callback
            // arriving during the wait does not call Update for stale series.
            this._dataProcessed = false;
            // The data is captured now, so the deferred ProcessData works on this result even if
            // the wrapper's data changes before the store is ready.
            DataTableResult data = (DataTableResult)this.WidgetWrapper.Data;
            MapFileDataStore.WhenReady("", new ExecutionBlock(() =>
            {
                this.ProcessData(data);
            }));
        }

        /// <summary>
        /// Rebuilds legend, colors and series from a data result. Rows are read only for
        /// latitude/longitude specs with at least one column; every path still requests the region
        /// background and sets _dataProcessed, except when no region is set.
        /// </summary>
        protected virtual void ProcessData(DataTableResult data)
        {
            // Legend items are cleared before the region check, so a widget without a region ends
            // up with an empty legend.
            this.Map.ClearLegendItems();
            // Without a region nothing is drawn, no Update is issued and _dataProcessed stays
            // false.
            if (CPStringUtility.IsNullOrEmpty(settings.Region))
            {
                return;
            }
            ScatterMapVisualizationDataSpec spec = (ScatterMapVisualizationDataSpec)this.WidgetWrapper.Widget.VisualizationDataSpec;
            this.locationType = spec.IsSingleLocationField ? DashboardMapLocationType.QualifiedLocation : DashboardMapLocationType.LatLongLocation;
            if (data.Table.ColumnCount != 0 && this.locationType == DashboardMapLocationType.LatLongLocation)
            {
                ScatterMapVisualizationSettings scatterSettings = (ScatterMapVisualizationSettings)settings;
                // The stored zoom rectangle is applied before ResetMap, so the reset starts from
                // the saved view.
                this.Map.SetInitialZoomRect(scatterSettings.ZoomRectangle);
                this.Map.ResetMap();
                MapColorizationType colorType = VisualizationHelper.GetMapColorizationType(scatterSettings.ColorizationMode);
                // Walks the result columns in the order the fields were requested. For example,
                // with latitude/longitude, a label, a color-by-value field and a radius: lat 0,
                // lng 1, label 2, value 3, radius 4. Without the label, value becomes 2 and radius
                // 3.
                int columnResultIndex = 0;
                this.geoLocationColumnIndex =
                    this.radiusColumnIndex =
                    this.latColumnIndex =
                    this.lngColumnIndex =
                    this.labelColumnIndex =
                    this.valueColumnIndex =
                    this.categoryColumnIndex = -1;

                switch (this.locationType)
                {
                    case DashboardMapLocationType.QualifiedLocation:
                        this.geoLocationColumnIndex = columnResultIndex++;
                        break;
                    case DashboardMapLocationType.LatLongLocation:
                        this.latColumnIndex = columnResultIndex++;
                        this.lngColumnIndex = columnResultIndex++;
                        break;
                    default:
                        break;
                }
                // Prefix for the series names: "series_heat", "series_marker" and
                // "series_Highlight".
                string seriesTitle = "series";

                // Defaults for label formatting (plain number, no decimals, group separator on).
                // They are replaced only when the label field is numeric; text labels use the
                // cell's own formatted value.
                FormatSettingsNumberType labelValueFormatType = FormatSettingsNumberType.Number;
                string labelValueCurrencySymbol = null;
                FormatSettingsNegativeNumberMode labelValueNegativeNumberMode = FormatSettingsNegativeNumberMode.Negative;
                int labelValueDecimalDigits = 0;
                CPMKFormattingType labelValueMKFormat = CPMKFormattingType.None;
                bool labelValueUseGroupSeparator = true;
                string labelValueLocale = null;

                Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec colorCategoryNumberFormat = null;
                FormatSettingsNumberType colorCategoryValueFormatType = FormatSettingsNumberType.Number;
                string colorCategoryValueCurrencySymbol = null;
                FormatSettingsNegativeNumberMode colorCategoryValueNegativeNumberMode = FormatSettingsNegativeNumberMode.Negative;
                int colorCategoryValueDecimalDigits = 0;
                CPMKFormattingType colorCategoryValueMKFormat = CPMKFormattingType.None;
                bool colorCategoryValueUseGroupSeparator = true;
                string colorCategoryValueLocale = null;

                // A label field takes the next column whether or not it is numeric, so later
                // indexes shift by one.
                if (spec.Label != null)
                {
                    this.labelColumnIndex = columnResultIndex++;
                    if (spec.Label.Type == DashboardDataType.Numeric)
                    {
                        Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec numberFormat = DataTableResultHelper.ResolveNumberSpec(DataTableResultHelper.GetColumnAtIndex(data, this.labelColumnIndex));
                        labelValueFormatType = VisualizationHelper.ResolveFormattingType(numberFormat.FormatType);
                        // Each format block here falls back to "$" when the column's spec has no
                        // currency symbol.
                        labelValueCurrencySymbol = numberFormat.CurrencySymbol == null ? "$" : numberFormat.CurrencySymbol;
                        labelValueNegativeNumberMode = numberFormat.NegativeFormat == DashboardNegativeFormatType.Parentheses ? FormatSettingsNegativeNumberMode.Parentheses : FormatSettingsNegativeNumberMode.Negative;
                        labelValueDecimalDigits = numberFormat.DecimalDigits;
                        labelValueMKFormat = numberFormat.MKFormat;
                        labelValueUseGroupSeparator = numberFormat.ShowGroupingSeparator;
                        labelValueLocale = numberFormat.Locale;
                    }
                }


                string legendValueLabel = "";

                // Coloring by value takes a column and scans its minimum and maximum. A
                // CategoryGrouping mode from settings becomes RangeOfValues, while
                // ConditionalFormatting and RangeOfValues are kept.
                if (spec.HasValidMapColorSet() && spec.IsColorByValue)
                {
                    this.valueColumnIndex = columnResultIndex++;
                    legendValueLabel = DataTableResultHelper.GetLabelForColumnAtIndex(data, this.valueColumnIndex);
                    DataTableResultHelper.FindMinMax(data, this.valueColumnIndex, false);
                    if (colorType == MapColorizationType.CategoryGrouping)
                    {
                        colorType = MapColorizationType.RangeOfValues;
                    }
                }
                else if (spec.MapColorCategory != null && !spec.IsColorByValue)
                {
                    // Coloring by category overrides whatever mode the settings chose.
                    colorType = MapColorizationType.CategoryGrouping;
                    this.categoryColumnIndex = columnResultIndex++;
                    legendValueLabel = DataTableResultHelper.GetLabelForColumnAtIndex(data, this.categoryColumnIndex);

                    // colorCategoryNumberFormat stays null for non-numeric categories, and the row
                    // loop uses that null to pick the cell's formatted text instead of numeric
                    // formatting.
                    if (spec.MapColorCategory.Type == DashboardDataType.Numeric)
                    {
                        colorCategoryNumberFormat = DataTableResultHelper.ResolveNumberSpec(DataTableResultHelper.GetColumnAtIndex(data, this.categoryColumnIndex));
                        colorCategoryValueFormatType = VisualizationHelper.ResolveFormattingType(colorCategoryNumberFormat.FormatType);
                        colorCategoryValueCurrencySymbol = colorCategoryNumberFormat.CurrencySymbol == null ? "$" : colorCategoryNumberFormat.CurrencySymbol;
                        colorCategoryValueNegativeNumberMode = colorCategoryNumberFormat.NegativeFormat == DashboardNegativeFormatType.Parentheses ? FormatSettingsNegativeNumberMode.Parentheses : FormatSettingsNegativeNumberMode.Negative;
                        colorCategoryValueDecimalDigits = colorCategoryNumberFormat.DecimalDigits;
                        colorCategoryValueMKFormat = colorCategoryNumberFormat.MKFormat;
                        colorCategoryValueUseGroupSeparator = colorCategoryNumberFormat.ShowGroupingSeparator;
                        colorCategoryValueLocale = colorCategoryNumberFormat.Locale;
                    }
                }
                else
                {
                    // Single color takes no column.
                    colorType = MapColorizationType.Single;
                }

                string legendRadiusLabel = "";

                // The radius column's title becomes the size legend title, and its number format
                // is stored on the map for formatting each row's radius.
                if (spec.HasValidRadiusSet())
                {
                    this.radiusColumnIndex = columnResultIndex++;
                    legendRadiusLabel = DataTableResultHelper.GetLabelForColumnAtIndex(data, this.radiusColumnIndex);
                    this.Map.LegendSizeScaleTitle = legendRadiusLabel;

                    Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec numberFormat = DataTableResultHelper.ResolveNumberSpec(DataTableResultHelper.GetColumnAtIndex(data, this.radiusColumnIndex));
                    this.Map.RadiusValueFormatType = VisualizationHelper.ResolveFormattingType(numberFormat.FormatType);
                    this.Map.RadiusValueCurrencySymbol = numberFormat.CurrencySymbol == null ? "$" : numberFormat.CurrencySymbol;
                    this.Map.RadiusValueNegativeNumberMode = numberFormat.NegativeFormat == DashboardNegativeFormatType.Parentheses ? FormatSettingsNegativeNumberMode.Parentheses : FormatSettingsNegativeNumberMode.Negative;
                    this.Map.RadiusValueUseGroupingSeperator = numberFormat.ShowGroupingSeparator;
                    this.Map.RadiusValueDecimalDigits = numberFormat.DecimalDigits;
                    this.Map.RadiusValueMKFormat = numberFormat.MKFormat;
                    this.Map.RadiusValueLocale = numberFormat.Locale;
                }

                // True only when both a value column and a radius column exist and the spec names
                // the same field for both; each marker carries it.
                bool valueAndRadiusAreSame = false;
                if (this.valueColumnIndex != -1 && this.radiusColumnIndex != -1)
                {
                    valueAndRadiusAreSame = spec.MapColorFieldName == spec.RadiusFieldName;
                }

                // Single has no case below, so no legend title or value format is set for it here.
                this.Map.ColorizationType = colorType;
                switch (colorType)
                {
                    case MapColorizationType.ConditionalFormatting:
                        if (scatterSettings.ConditionalFormatting == null)
                        {
                            // A missing conditional spec is replaced with the default bands, and
                            // the settings object keeps that new spec.
                            scatterSettings.ConditionalFormatting = CreateCFSpec();
                        }
                        this.Map.LegendTitle = DataTableResultHelper.GetLabelForColumnAtIndex(data, this.valueColumnIndex);
                        Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec conditionalFormattingNumberFormat = DataTableResultHelper.ResolveNumberSpec(DataTableResultHelper.GetColumnAtIndex(data, this.valueColumnIndex));
                        this.Map.ValueFormatType = VisualizationHelper.ResolveFormattingType(conditionalFormattingNumberFormat.FormatType);
                        this.Map.ValueCurrencySymbol = conditionalFormattingNumberFormat.CurrencySymbol == null ? "$" : conditionalFormattingNumberFormat.CurrencySymbol;
                        this.Map.ValueNegativeNumberMode = conditionalFormattingNumberFormat.NegativeFormat == DashboardNegativeFormatType.Parentheses ? FormatSettingsNegativeNumberMode.Parentheses : FormatSettingsNegativeNumberMode.Negative;
                        this.Map.ValueUseGroupingSeperator = conditionalFormattingNumberFormat.ShowGroupingSeparator;
                        this.Map.ValueDecimalDigits = conditionalFormattingNumberFormat.DecimalDigits;
                        this.Map.ValueMKFormat = conditionalFormattingNumberFormat.MKFormat;
                        this.Map.ValueFormatLocale = conditionalFormattingNumberFormat.Locale;

                        this.Map.SetConditionalSpec(scatterSettings.ConditionalFormatting);
                        break;
                    case MapColorizationType.CategoryGrouping:
                        this.Map.LegendTitle = DataTableResultHelper.GetLabelForColumnAtIndex(data, this.categoryColumnIndex);
                        break;
                    case MapColorizationType.RangeOfValues:
                        {
                            this.Map.LegendTitle = DataTableResultHelper.GetLabelForColumnAtIndex(data, this.valueColumnIndex);
                            Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec rangeNumberFormat = DataTableResultHelper.ResolveNumberSpec(DataTableResultHelper.GetColumnAtIndex(data, this.valueColumnIndex));
                            this.Map.ValueFormatType = VisualizationHelper.ResolveFormattingType(rangeNumberFormat.FormatType);
                            this.Map.ValueCurrencySymbol = rangeNumberFormat.CurrencySymbol == null ? "$" : rangeNumberFormat.CurrencySymbol;
                            this.Map.ValueNegativeNumberMode = rangeNumberFormat.NegativeFormat == DashboardNegativeFormatType.Parentheses ? FormatSettingsNegativeNumberMode.Parentheses : FormatSettingsNegativeNumberMode.Negative;
                            this.Map.ValueUseGroupingSeperator = rangeNumberFormat.ShowGroupingSeparator;
                            this.Map.ValueDecimalDigits = rangeNumberFormat.DecimalDigits;
                            this.Map.ValueMKFormat = rangeNumberFormat.MKFormat;
                            this.Map.ValueFormatLocale = rangeNumberFormat.Locale;
                            // The legend entry uses the label column's title, or the literal
                            // "Unused" when there is no label column.
                            string label = this.labelColumnIndex == -1 ? "Unused" : DataTableResultHelper.GetLabelForColumnAtIndex(data, this.labelColumnIndex);
                            this.Map.AddLegendItem(label, 0, false);
                            break;
                        }
                }
                // Colors must follow the final colorType chosen above; the change flag it returns
                // is not needed here.
                this.UpdateColors(colorType, scatterSettings);

                // Series choice: isHeatMap false gives only markers; true with heatMapWithMarkers
                // false gives only heat; both true gives both. Markers are size-scaled when a
                // radius column exists.
                SeriesContext heatContext = this.isHeatMap ? new SeriesContext(seriesTitle + "_heat", MapSeriesType.Heat) : null;
                SeriesContext markerContext = null;
                if (!this.isHeatMap || this.heatMapWithMarkers)
                {
                    markerContext = new SeriesContext(seriesTitle + "_marker",
                        radiusColumnIndex != -1 ? MapSeriesType.ScatterSizeByNumeric : MapSeriesType.Scatter);
                }

                // Each row yields at most one marker and one heat point; rows missing a usable
                // location or value are skipped with continue.
                for (int j = 0; j < data.Table.RowCount; j++)
                {
                    string label = null;
                    if (this.labelColumnIndex != -1)
                    {
                        if (spec.Label.Type == DashboardDataType.Numeric)
                        {
                            label = ChartsUtility.LabelForValue(
                                NativeDataLayerUtility.ToDouble(data.Table.GetValue(j, this.labelColumnIndex)),
                                labelValueMKFormat,
                                labelValueNegativeNumberMode,
                                labelValueFormatType,
                                labelValueDecimalDigits,
                                labelValueUseGroupSeparator,
                                labelValueCurrencySymbol,
                                labelValueLocale);
                        }
                        else
                        {
                            label = data.Table.GetCell(j, this.labelColumnIndex).FormattedValue;
                        }
                    }
                    // val stays NaN for a null value cell.
                    double val = double.NaN;
                    string valueLabel = "";
                    if (this.valueColumnIndex != -1)
                    {
                        object value = data.Table.GetCell(j, this.valueColumnIndex).Value;
                        if (value != null)
                        {
                            val = (double)value;
                        }
                        // A missing value drops the row only under RangeOfValues or
                        // ConditionalFormatting. Single and CategoryGrouping keep the row, because
                        // their color does not depend on the value.
                        if (double.IsNaN(val))
                        {
                            if (colorType != MapColorizationType.Single && colorType != MapColorizationType.CategoryGrouping)
                            {
                                continue;
                            }
                        }
                        // Uses the Value* formats set on the map by the colorization switch above.
                        valueLabel = ChartsUtility.LabelForValue(
                            NativeDataLayerUtility.ToDouble(value),
                            this.Map.ValueMKFormat,
                            this.Map.ValueNegativeNumberMode,
                            this.Map.ValueFormatType,
                            this.Map.ValueDecimalDigits,
                            this.Map.ValueUseGroupingSeperator,
                            this.Map.ValueCurrencySymbol,
                            this.Map.ValueFormatLocale);
                    }

                    // A null radius leaves NaN but never drops the row.
                    double radius = double.NaN;
                    string radiusLabel = "";
                    if (this.radiusColumnIndex != -1)
                    {
                        object value = data.Table.GetCell(j, this.radiusColumnIndex).Value;
                        if (value != null)
                        {
                            radius = (double)value;
                        }
                        radiusLabel = ChartsUtility.LabelForValue(
                            NativeDataLayerUtility.ToDouble(value),
                            this.Map.RadiusValueMKFormat,
                            this.Map.RadiusValueNegativeNumberMode,
                            this.Map.RadiusValueFormatType,
                            this.Map.RadiusValueDecimalDigits,
                            this.Map.RadiusValueUseGroupingSeperator,
                            this.Map.RadiusValueCurrencySymbol,
                            this.Map.RadiusValueLocale);
                    }

                    // lat and lng stay NaN on the named-location path, and those NaN values are
                    // what reach the heat point.
                    string geoLocationValue = null;
                    double lat = double.NaN;
                    double lng = double.NaN;
                    MapMarker marker;
                    if (this.geoLocationColumnIndex != -1)
                    {
                        geoLocationValue = data.Table.GetCell(j, this.geoLocationColumnIndex).FormattedValue;
                        // Rows whose location cell has no formatted text are skipped.
                        if (geoLocationValue == null)
                        {
                            continue;
                        }
                        marker = new MapGeoLocation(geoLocationValue);
                    }
                    else if (this.latColumnIndex != -1 && this.lngColumnIndex != -1 && this.locationType == DashboardMapLocationType.LatLongLocation)
                    {
                        object latVal = data.Table.GetCell(j, this.latColumnIndex).Value;
                        object lngVal = data.Table.GetCell(j, this.lngColumnIndex).Value;
                        // A row needs both coordinates present and convertible to numbers;
                        // otherwise it is skipped.
                        if (latVal == null || lngVal == null)
                        {
                            continue;
                        }
                        lat = NativeDataLayerUtility.ToDouble(latVal);
                        lng = NativeDataLayerUtility.ToDouble(lngVal);
                        if (double.IsNaN(lat) || double.IsNaN(lng))
                        {
                            continue;
                        }
                        marker = new MapMarker();
                        marker.Position = new LatLng(lat, lng);
                    }
                    else
                    {
                        // No usable location column, so the row produces nothing.
                        continue;
                    }

                    // The marker is built even for heat-only maps because it doubles as the
                    // location check, but it is filled and added only when a marker series exists.
                    if (markerContext != null)
                    {
                        marker.Title = label;
                        marker.ValueAndRadiusAreSame = valueAndRadiusAreSame;
                        marker.MarkerValue = val;
                        // Under category grouping, the formatted value is the category text
                        // (numerically formatted for numeric categories) rather than the color
                        // value.
                        if (colorType == MapColorizationType.CategoryGrouping)
                        {
                            TableCell cell = data.Table.GetCell(j, this.categoryColumnIndex);
                            string formatted = colorCategoryNumberFormat == null ? cell.FormattedValue :
                                ChartsUtility.LabelForValue(
                                    NativeDataLayerUtility.ToDouble(cell.Value),
                                    colorCategoryValueMKFormat,
                                    colorCategoryValueNegativeNumberMode,
                                    colorCategoryValueFormatType,
                                    colorCategoryValueDecimalDigits,
                                    colorCategoryValueUseGroupSeparator,
                                    colorCategoryValueCurrencySymbol,
                                    colorCategoryValueLocale);
                            marker.ValueFormatted = formatted;
                        }
                        else
                        {
                            marker.ValueFormatted = valueLabel;
                        }
                        // The legend label is the color column's title, or empty when no value or
                        // category column exists.
                        marker.ValueLabel = legendValueLabel;
                        // The row index lets tooltip code find the source row again; GetRowIndex
                        // and GetTooltipTitle read it back.
                        marker.RowIndex = j;
                        marker.Radius = radius;
                        marker.RadiusFormatted = radiusLabel;
                        marker.RadiusLabel = legendRadiusLabel;
                        this.Map.AddMarkerToSeriesContext(markerContext, marker);
                    }
                    if (heatContext != null)
                    {
                        this.Map.AddHeatPointToSeriesContext(heatContext, new LatLng(lat, lng));
                    }
                }
                // Series are added after the loop so each is complete: heat first, then markers,
                // then the empty highlight series of the same marker type.
                if (heatContext != null)
                {
                    this.Map.AddSeries(heatContext);
                }
                if (markerContext != null)
                {
                    this.Map.AddSeries(markerContext);

                    // add a series to contain the current highlight, if any
                    SeriesContext highContext = new SeriesContext(seriesTitle + "_Highlight", markerContext.Type);
                    highContext.IsHighlight = true;
                    this.Map.AddSeries(highContext);
                }
            }
            // The background is requested on every path past the region check, including when no
            // rows were read.
            MapFileDataStore.WhenReady("", new ExecutionBlock(() =>
            {
                this.Map.CreateMapBackground(this.settings.Region);
            }));
            // If the map is not ready yet, its ready callback calls Update instead, because
            // _dataProcessed is true by then.
            if (this._browserReady)
            {
                this.Map.Update();
            }
            this._dataProcessed = true;
        }

        /// <summary>
        /// Called from the map-ready callback. Hover shows hover adorners. Leaving the canvas
        /// starts the clear timer unless the current tooltip came from a click. Touch-up shows
        /// adorners only when instant hover interactions are on, using GetTooltipItemsAtPoint
        /// (false flag) rather than the click lookup.
        /// </summary>
        public void HookupAdornerEvents(CPGeographicMap map)
        {
            map.AddUpdateAdornmentsHandler(new PointBoolExecutionBlock((x, y, isTouch) =>
            {
                this.ShowHoverAdorners(x, y, isTouch);
            }));
            map.AddCanvasMouseLeaveHandler(new PointBoolExecutionBlock((x, y, isTouch) =>
            {
                if (!this._isClickTooltip)
                {
                    this.StartClearInstantInteractionsTimer();
                }
            }));
            map.AddUpdateAdornmentsOnTouchUpHandler(new PointExecutionBlock((x, y) =>
            {
                if (this._useInstantHoverInteractions)
                {
                    CPList items = this.GetTooltipItemsAtPoint(x, y);
                    this.RemoveNullTooltipObjects(items);
                    this.CreateAndDisplayAdorners(items, x, y, true, true);
                }
            }));
        }

        /// <summary>
        /// Turns each TooltipItem into a TooltipPopupItem with its label, formatted value, color,
        /// percentage and the icon shape of its series. Returns null for anything that is not a
        /// non-empty list.
        /// </summary>
        protected override CPList ExtractToolTipInfo(object tooltipsObject)
        {
            if (tooltipsObject is CPList)
            {
                CPList items = (CPList)tooltipsObject;
                if (items.Count > 0)
                {
                    CPList popups = new CPList();
                    for (int i = 0; i < items.Count; i++)
                    {
                        TooltipItem item = (TooltipItem)items[i];
                        if (this.valueColumnIndex != -1)
                        {
                            string seriesText = this.WidgetWrapper.Data.Table.GetColumn(this.valueColumnIndex).Label;
                        }
                        popups.Add(new TooltipPopupItem(this.ContextId,
                            item.valueLabel, item.valueFormatted, item.color, null, null,
                            this.Map.GetIconShape(item.seriesIndex), true, item.percentage));
                    }
                    return popups;
                }
            }
            return null;
        }

        /// <summary>
        /// With a TooltipShowingBlock set, this builds the hovered cell plus every cell of the same
        /// row and lets the block decide the result. Without one, it returns a result built from
        /// true and null.
        /// </summary>
        protected override TooltipShowingResult InterceptTooltipShowing(int rowIndex, int colIndex)
        {
            if (this.TooltipShowingBlock != null)
            {
                global::Reveal.Sdk.RVDataCell cell = CreateDataCell(this.WidgetWrapper.Data, rowIndex, colIndex);
                int colCount = DataTableResultHelper.GetColumnCount(this.WidgetWrapper.Data);
                global::Reveal.Sdk.RVDataCell[] allCels = new global::Reveal.Sdk.RVDataCell[colCount];
                for (int c = 0; c < colCount; c++)
                {
                    allCels[c] = CreateDataCell(this.WidgetWrapper.Data, rowIndex, c);
                }
                return this.TooltipShowingBlock.Invoke(this.WidgetWrapper.Widget, cell, allCels);
            }
            return new TooltipShowingResult(true, null);
        }

        protected override CPList GetTooltipItemsAtPoint(double x, double y)
        {
            // Uses the false flag, unlike the click and bring-to-front lookups, which pass true.
            return this.Map.GetItemsAtPoint((float)x, (float)y, false);
        }

        /// <summary>
        /// Places the main tooltip to the right of the first item's bounds, vertically centered.
        /// For example, bounds X=100, W=20, Y=50, H=10 give (120 + TOOLTIP_OFFSET, 55). Without
        /// items it falls back to the pointer position.
        /// </summary>
        protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y)
        {
            if (tooltipsObject is CPList)
            {
                CPList items = (CPList)tooltipsObject;
                if (items.Count > 0)
                {
                    NativeRect nr = ((TooltipItem)items[0]).bounds;
                    return new NativePoint((float)(nr.X + nr.Width + TOOLTIP_OFFSET), nr.Y + nr.Height / 2f);
                }
            }
            return new NativePoint((float)x, (float)y);
        }

        /// <summary>
        /// Mirror of the primary origin: the left edge of the first item's bounds minus
        /// TOOLTIP_OFFSET, at the same vertical center.
        /// </summary>
        protected override NativePoint GetSecondaryTooltipOriginPoint(object tooltipsObject, double x, double y)
        {
            if (tooltipsObject is CPList)
            {
                CPList items = (CPList)tooltipsObject;
                if (items.Count > 0)
                {
                    NativeRect nr = ((TooltipItem)items[0]).bounds;
                    return new NativePoint((float)(nr.X - TOOLTIP_OFFSET), nr.Y + nr.Height / 2f);
                }
            }
            return new NativePoint((float)x, (float)y);
        }

        public override void ClearAdornments(bool animate)
        {
            // The map's own highlight is cleared before the base adornments.
            this.Map.ClearHighlight();
            base.ClearAdornments(animate);
        }

        /// <summary>
        /// With items, a hover focuses as (true, false) and a click as (false, true); with no
        /// items, both flags are cleared.
        /// </summary>
        protected override void InvalidateAdornments(object items, double x, double y, bool isClick)
        {
            if (items is CPList && ((CPList)items).Count > 0)
            {
                this.Map.UpdateFocusedRecord(!isClick, isClick);
            }
            else
            {
                this.Map.UpdateFocusedRecord(false, false);
            }
        }

        /// <summary>
        /// Prefers the item's title, which the marker took from the label column. Failing that, it
        /// reads the label cell at the item's row. Returns an empty string if neither is available.
        /// </summary>
        protected override string GetTooltipTitle(object tooltipsObject)
        {
            if (tooltipsObject is CPList)
            {
                CPList items = (CPList)tooltipsObject;
                if (items.Count > 0)
                {
                    TooltipItem tip = (TooltipItem)items[0];
                    int index = tip.index;
                    int labelIndex = GetLabelColumnIndex();
                    if (!CPStringUtility.IsNullOrEmpty(tip.title))
                    {
                        return tip.title;
                    }
                    else if (index >= 0 && labelIndex >= 0)
                    {
                        return DataTableResultHelper.GetCellFormattedValue(this.WidgetWrapper.Data, index, labelIndex);
                    }
                }
            }
            return "";
        }

        protected override string GetTooltipParentTitle(object tooltipsObject)
        {
            return "GetTooltipParentTitle()";
        }

        protected override int GetLabelColumnIndex()
        {
            return this.labelColumnIndex;
        }

        protected override bool CanShowTooltips()
        {
            return this.Map.DisplayTooltips;
        }

        /// <summary>
        /// If the first entry has no series title, every TooltipPopupItem is dropped and other
        /// entries are kept. Otherwise a copy of the whole list is returned. A null or empty list
        /// goes to the base implementation.
        /// </summary>
        protected override CPList UpdateTooltipItems(CPList items)
        {
            if (items != null)
            {
                CPList list = items;
                if (list.Count > 0)
                {
                    bool missingSeriesTitle = ((TooltipPopupItem)items[0]).SeriesTitle == null;
                    CPList tempItems = new CPList();
                    for (int i = 0; i < list.Count; i++)
                    {
                        if (missingSeriesTitle && list[i] is TooltipPopupItem)
                        {
                            continue;
                        }
                        tempItems.Add(list[i]);
                    }
                    return tempItems;
                }
            }
            return base.UpdateTooltipItems(items);
        }

        protected override bool CanDisplayEmptyTooltips()
        {
            return true;
        }

        /// <summary>
        /// Default conditional spec used by ProcessData when the settings have none: green and
        /// orange circle bands with Min thresholds 80 and 50, then an untyped circle band, bounded
        /// by the data's minimum and maximum.
        /// </summary>
        public static ConditionalFormattingSpec CreateCFSpec()
        {
            ConditionalFormattingSpec cf = new ConditionalFormattingSpec();
            List<ConditionalFormattingBand> bands = new List<ConditionalFormattingBand>();
            cf.Bands = bands;

            var band1 = new ConditionalFormattingBand
            {
                Color = DashboardBandColorType.Green,
                Type = DashboardBandType.Min,
                Shape = DashboardShapeType.Circle,
                Value = 80
            };
            bands.Add(band1);

            var band2 = new ConditionalFormattingBand
            {
                Color = DashboardBandColorType.Orange,
                Type = DashboardBandType.Min,
                Shape = DashboardShapeType.Circle,
                Value = 50
            };
            bands.Add(band2);

            var band3 = new ConditionalFormattingBand
            {
                Color = DashboardBandColorType.OceanDrive,
                Shape = DashboardShapeType.Circle
            };

            bands.Add(band3);

            cf.Minimum = new Bound { ValueType = DashboardBoundValueType.Min };
            cf.Maximum = new Bound { ValueType = DashboardBoundValueType.Max };

            return cf;
        }

        /// <summary>
        /// Map interactions follow the widget's maximized state after each state change.
        /// </summary>
        public override void StateChanged()
        {
            base.StateChanged();
            this.Map.UpdateInteractionsState(this.IsMaximized, false);
        }

        /// <summary>
        /// Builds the palette for a colorization mode, stores it on the map and reports whether it
        /// differs from the previous one. The base color index wraps around the theme palette; for
        /// example, index 7 with 5 chart colors gives 2.
        /// </summary>
        private bool UpdateColors(MapColorizationType colorizationType, ScatterMapVisualizationSettings scatterSettings)
        {
            int[] originalColors = this.Map.Colors;

            DashboardTheme theme = DashboardThemeManager.Manager(ContextId).GetTheme(this.WidgetWrapper.ThemeId);
            int baseIndex = this.settings.GetResolvedColorIndex() % theme.ChartColors.Length;
            int[] newColors;
            switch (colorizationType)
            {
                case MapColorizationType.ConditionalFormatting:
                    // One color per band. This needs ConditionalFormatting to be set; ProcessData
                    // creates it before calling here in that mode.
                    int bandCount = scatterSettings.ConditionalFormatting.Bands.Count;
                    newColors = new int[bandCount];
                    for (int c = 0; c < bandCount; c++)
                    {
                        ConditionalFormattingBand cfBand = scatterSettings.ConditionalFormatting.Bands[c];
                        newColors[c] = VisualizationHelper.ResolveBandColor(cfBand.Color, Theme);
                    }
                    break;
                case MapColorizationType.CategoryGrouping:
                    // A fixed 50 category brushes are generated, starting from the base index.
                    int colorCount = 50;
                    newColors = new int[colorCount];
                    for (int c = 0; c < colorCount; c++)
                    {
                        newColors[c] = VisualizationHelper.ResolveBrushForIndex(theme, baseIndex, c);
                    }
                    break;
                case MapColorizationType.Single:
                default:
                    newColors = new int[1];
                    newColors[0] = theme.ChartColors[baseIndex];
                    break;
            }
            bool colorsChanged = false;
            // A null previous palette, a different length or any differing entry counts as a
            // change. Equal palettes return false, but they are still assigned.
            if (originalColors == null || originalColors.Length != newColors.Length)
            {
                colorsChanged = true;
            }
            else
            {
                for (int c = 0; c < originalColors.Length; c++)
                {
                    int origBrush = originalColors[c];
                    int newBrush = newColors[c];
                    if (origBrush != newBrush)
                    {
                        colorsChanged = true;
                        break;
                    }
                }
            }
            this.Map.Colors = newColors;
            return colorsChanged;
        }

        /// <summary>
        /// Does nothing unless the tile source is shown. Imagery type, token and URL come from the
        /// widget delegate, and the URL's ${x}, ${y} and ${z} placeholders are rewritten to {X},
        /// {Y} and {Z}.
        /// </summary>
        private void RefreshTileProvider(ScatterMapVisualizationSettings scatterSettings)
        {
            if (scatterSettings.ShowTileSource)
            {
                bool isDarkTheme = this.CurrentTheme.Name == ThemeManager.DarkTheme;
                MapImageryType imageryType = MapImageryType.Unset;
                string provider = "";
                string url = null;
                if (this.WidgetWrapper.WidgetDelegate != null)
                {
                    imageryType = this.WidgetWrapper.WidgetDelegate.GetMapImageryType();
                    provider = this.WidgetWrapper.WidgetDelegate.GetMapImageryProviderToken();
                    url = this.WidgetWrapper.WidgetDelegate.GetMapImageryUrl();
                    if (url != null)
                    {
                        url = NativeStringUtility.Replace(url, "${x}", "{X}");
                        url = NativeStringUtility.Replace(url, "${y}", "{Y}");
                        url = NativeStringUtility.Replace(url, "${z}", "{Z}");
                    }
                    WidgetView view = (WidgetView)this.WidgetWrapper.WidgetDelegate;
                    // Outside the editor, an unconfigured provider shows a banner whose configure
                    // action re-runs RefreshSettings, which calls back into this method.
                    if (!this.WidgetWrapper.WidgetDelegate.IsTileProviderConfigured() && !this.IsInEditorView)
                    {
                        view.ShowBanner(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TurnOnTileProvider), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Configure), new ObjectBlock(v =>
                        {
                            view.ConfigureTileProvider((CPViewBase)v, CPPopupPosition.Bottom, new ExecutionBlock(() =>
                            {
                                this.RefreshSettings();
                            }));
                        }), true, null);
                    }
                    else
                    {
                        view.HideBanner();
                    }
                }
                // OpenStreetMap needs a URL and every other type needs a provider token; otherwise
                // imagery falls back to None. With no delegate, Unset and an empty token give
                // None.
                if (imageryType == MapImageryType.OpenStreetMap && CPStringUtility.IsNullOrEmpty(url) ||
                    imageryType != MapImageryType.OpenStreetMap && CPStringUtility.IsNullOrEmpty(provider))
                {
                    imageryType = MapImageryType.None;
                }
                this.Map.SetMapImagery(imageryType,
                    scatterSettings.ZoomThreshold,
                    provider,
                    url,
                    isDarkTheme);
            }
        }

        /// <summary>
        /// Interactions are switched to (false, true) while a tooltip is showing.
        /// </summary>
        protected override void BeforeShowTooltip()
        {
            base.BeforeShowTooltip();
            this.Map.UpdateInteractionsState(false, true);
        }

        /// <summary>
        /// A click tooltip also clears the adornments and highlight when it closes. Interactions
        /// then return to the maximized-state setting.
        /// </summary>
        protected override void AfterCloseTooltip(bool isClickTooltip)
        {
            base.AfterCloseTooltip(isClickTooltip);
            if (isClickTooltip)
            {
                this.ClearAdornments(false);
            }
            this.Map.UpdateInteractionsState(this.IsMaximized, true);
        }

        /// <summary>
        /// Row index of the first tooltip item, or -1 when there is none.
        /// </summary>
        protected override int GetRowIndex(object tooltipsObject)
        {
            if (tooltipsObject is CPList)
            {
                CPList items = (CPList)tooltipsObject;
                if (items.Count > 0)
                {
                    return ((TooltipItem)items[0]).index;
                }
            }
            return -1;
        }

        public override void Flush()
        {
            this.Map.Flush();
        }

        /// <summary>
        /// Readiness depends only on the map control.
        /// </summary>
        public override bool IsReadyToRender()
        {
            return Map.IsReadyToRender();
        }
    }
}
