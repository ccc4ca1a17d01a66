/*
 * Renders a geographic map that shows either a choropleth, meaning shapefile regions coloured from
 * a data table, or marker series drawn over those shapes. CreateChoroplethNative starts a main
 * import and an optional reference shapefile import. When both finish, ShiftShapes recentres the
 * shapes by offsetX, queues the marker series through AdjustMarkersAndAddSeries, builds labels and
 * hooks MapRefreshCompleted, which sets the first view once the control has a real viewport. On
 * marker maps, zooming past a threshold cross-fades from the shifted shapes to unshifted tile
 * imagery, and zooming out reverses it. Hover handlers record the item under the pointer, and
 * GetItemsAtPoint turns it into tooltip items.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using Infragistics.Reveal;
using Infragistics.ReportPlus;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Controls.Editors.XamColorPicker;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Charts;
using Infragistics.Reveal.Controls.Layouts;
using Infragistics.Reveal.Controls.Maps;
using System.IO.MemoryMappedFiles;
using System.Windows.Data;
using Infragistics.ReportPlus.DataLayer;
using System.IO;
using System.Text;
using System.Windows.Markup;
using Reveal.Sdk;
using System.ComponentModel;
using Infragistics.ReportPlus.Services;
using Reveal.Sdk.Data;

namespace Infragistics
{
	/// <summary>
	/// Subclasses supply the snapshot and legend canvas and override the empty virtual hooks.
	/// RenderMap, reached through CreateNativeMap, must run before any member that touches
	/// _mapView, because nearly every method dereferences it.
	/// </summary>
	public abstract class CPGeographicMapBase : SnapshotView
	{
        private const double DefaultThreshold = 0.25;
        protected ExecutionBlock OnReadyExecute;

        /// <summary>
        /// Key handed to the tile provider; for one provider it is appended to the tile path.
        /// </summary>
        private string _imageryApiKey = "";
        /// <summary>
        /// Tile path used only by the OpenStreetMap imagery type; when it is empty, that type
        /// yields no imagery.
        /// </summary>
        private string _imageryApiUrl;
        
        private MapImageryType _imageryType = MapImageryType.None;
        private bool _useDarkTheme = false;

        private XamGeographicMap _mapView;
        /// <summary>
        /// Maps an upper-cased region value from the data to its ShapeMapping; GetShapeInfo reads
        /// it and may add alias entries to it.
        /// </summary>
        private CPDictionary _mappingCache;
        private IDataTable _table;
        /// <summary>
        /// -1 means the table has no value columns, which makes the choropleth use the flat
        /// no-values style instead of the style selector.
        /// </summary>
        private int _valueStartIndex = -1;
        /// <summary>
        /// Number of consecutive value columns starting at _valueStartIndex; tooltips and legend
        /// flags walk exactly this many columns.
        /// </summary>
        private int _valueColumnCount;
        /// <summary>
        /// Window width in 0..1 zoom space at or below which tile imagery replaces the shape
        /// series; set by UpdateThreshold.
        /// </summary>
        private double _imageryThreshold;
        private bool _loadCompleted = false;
        /// <summary>
        /// Tile source of the heat series; ShowHeatmapNative gives it the generator and clears its
        /// cache.
        /// </summary>
        private TileGeneratorMapImagery _heatTileImagery;
        /// <summary>
        /// Created when a heat series is built; ShowHeatmapNative does nothing while it is null.
        /// </summary>
        private HeatTileGenerator _tileGenerator;
        /// <summary>
        /// Series contexts keyed by name. When it is empty the map counts as a choropleth (see
        /// IsChoropleth); category grouping replaces a parent context with per-category ones.
        /// </summary>
        private CPDictionary _seriesContextDictionary;
        /// <summary>
        /// Series built by AddSeriesNative but not yet on the map; AdjustMarkersAndAddSeries adds
        /// them all at once, and only when at least one marker lies inside the world rectangle.
        /// </summary>
        private List<Series> _pendingSeries;

        /// <summary>
        /// Readiness flags start true and are set to false when the matching asynchronous load
        /// starts. IsReadyToRender is therefore false until every load that was started has
        /// finished.
        /// </summary>
        private bool _mainShapesReady = true;
        private bool _referencesShapesReady = true;
        private bool _tilesReady = true;

        /// <summary>
        /// When true, the next swap between shapes and tiles happens in one step instead of
        /// animating; both Finish methods reset it to false.
        /// </summary>
        private bool _skipTransitionAnimation = true;

        private RevealStyleSelector _styleSelector;

        public bool AlwaysShowReferenceShapes = false;
        /// <summary>
        /// True when the last symbol series built was proportional; AdjustMarkerSizes uses it to
        /// widen the size range.
        /// </summary>
        public bool _isProportional;

        /// <summary>
        /// One size scale shared by all symbol series; ClearSeries drops it so that the next series
        /// recreates it for the current map size.
        /// </summary>
        private SizeScale _sizeScale;

        private ConditionalFormattingSpec _conditionalSpec;

        /// <summary>
        /// Series that shows a copy of the hovered marker; it is set from a context flagged
        /// IsHighlight.
        /// </summary>
        public GeographicProportionalSymbolSeries _highlightSeries;

        /// <summary>
        /// Brush scale shared by all symbol series, so a marker's ColorIndex picks the same colour
        /// in every series.
        /// </summary>
        private ValueBrushScale _valueBrushScale;

        private bool _alwaysShowReferenceShapes;
        /// <summary>
        /// Decides whether the reference series is created, shifted and faded; AssignNoValuesStyle
        /// can turn it off.
        /// </summary>
        private bool _showReferenceShapes;
        /// <summary>
        /// Re-entrancy guard for CheckZoomThreshold, whose own WorldRect and WindowRect writes can
        /// raise window changes.
        /// </summary>
        private bool _ignoreWindowRectChangedFlag;
        /// <summary>
        /// Re-entrancy guard for the choropleth window handler that calls ResetZoom.
        /// </summary>
        private bool _inWinRectChanged;

        public CPGeographicMapBase(string contextId) : base(contextId)
        {
        }

        /// <summary>
        /// Stores the action that MapClicked runs; a later call replaces the earlier action.
        /// </summary>
        public void AddMapClicked(ExecutionBlock action)
        {
            _mapClickedAction = action;
        }

        protected virtual void MapClicked()
        {
            if (_mapClickedAction != null)
            {
                _mapClickedAction.Invoke();
            }
        }

        /// <summary>
        /// Turns zooming and the default pan-and-zoom interaction on or off together; RenderMap
        /// starts with both off.
        /// </summary>
        public void AllowInteractions(bool val)
        {
            _mapView.Zoomable = val;
            _mapView.DefaultInteraction = val ? InteractionState.ContinuousPanAndZoom : InteractionState.None;
        }

        /// <summary>
        /// Shows the hovered marker in the highlight series. The collection is cleared first so
        /// only one marker is highlighted, and the highlight takes the marker type of the marker's
        /// own series so the two shapes match. Re-entering the same marker changes nothing.
        /// </summary>
        private void AddHighlightMarker(MapMarker marker)
        {
            _highlightItem = marker;
            if (_highlightSeries != null)
            {
                var source = (ObservableCollection<MapMarker>)_highlightSeries.ItemsSource;
                if (!source.Contains(marker))
                {
                    var snapshot = (MapSnapshot)_lastSnapshot;
                    source.Clear();

                    var prop = (GeographicProportionalSymbolSeries)_mapView.Series[marker.SeriesName];
                    _highlightSeries.MarkerType = ((GeographicProportionalSymbolSeries)_mapView.Series[marker.SeriesName]).MarkerType;

                    source.Add(marker);
                }
            }
        }

        /// <summary>
        /// After a click on this marker (mouse up set _isClick), the first leave only resets the
        /// click state and keeps the highlight. Otherwise the highlight reference and the marker
        /// copy are removed.
        /// </summary>
        private void RemoveHighlightMarker(MapMarker marker)
        {
            if (_isClick && marker == _downItem)
            {
                _isClick = false;
                _downItem = null;
                return;
            }

            if (_highlightItem == marker)
            {
                _highlightItem = null;
            }

            if (_highlightSeries != null)
            {
                var source = (ObservableCollection<MapMarker>)_highlightSeries.ItemsSource;
                if (source.Contains(marker))
                {
                    source.Remove(marker);
                }
            }
        }

        /// <summary>
        /// Maps a marker's radius value linearly from the snapshot's radius range onto the size
        /// scale's pixel range and clamps values outside it. With radius range 10..110 and scale
        /// 8..40, the value 60 gives 8 + 32 × 0.5 = 24. Returns NaN when no size scale exists yet.
        /// </summary>
        private double GetMarkerSize(double markerValue)
        {
            if(_sizeScale == null)
            {
                return Double.NaN;
            }

            var snapshot = (MapSnapshot)_lastSnapshot;
            var radiusMin = snapshot.minRadiusValue;
            var radiusMax = snapshot.maxRadiusValue;

            var oldMin = _sizeScale.MinimumValue;
            var oldMax = _sizeScale.MaximumValue;

            // NaN, infinite and too-small values take the minimum size. When the range minimum
            // equals the maximum, every value falls into this branch or the next one, so the
            // division below never sees a zero-width range.
            if (markerValue <= radiusMin || Double.IsNaN(markerValue) || Double.IsInfinity(markerValue))
            {
                return oldMin;
            }
            else if(markerValue >= radiusMax)
            {
                return oldMax;
            }
            else
            {
                return oldMin + ((oldMax - oldMin) * ((markerValue - radiusMin) / (radiusMax - radiusMin)));
            }            
        }

        #region Initial Zoom
        private DashboardRectangle _initialZoomRect;
        /// <summary>
        /// Stored only; MapRefreshCompleted uses it in place of the shape bounds as the loaded
        /// view, and ResetZoom returns to it.
        /// </summary>
        public void SetInitialZoomRect(DashboardRectangle zoomRect)
        {
            _initialZoomRect = zoomRect;
        }
        #endregion

        #region IWindowRectChangeMap
        /// <summary>
        /// Halves or doubles the window in 0..1 zoom space around its centre. Zooming in from
        /// (0,0,1,1) gives width 0.5 and X = 0 + 0.5/2 = 0.25, so the centre stays at 0.5. Zooming
        /// out caps the size at 1 and clamps X and Y at 0. The shift uses the uncapped doubled
        /// size, so X 0.25 with width 0.5 becomes width 1 and X = 0.25 − 1/4 = 0.
        /// </summary>
        public void PerformZoom(bool zoomIn)
        {
            var currentRect = _mapView.ActualWindowRect;
            if (zoomIn)
            {
                var width = currentRect.Width / 2;
                var height = currentRect.Height / 2;

                currentRect.Width = Math.Max(0, width);
                currentRect.Height = Math.Max(0, height);

                currentRect.X = Math.Min(1, currentRect.X + (width / 2));
                currentRect.Y = Math.Min(1, currentRect.Y + (height / 2));
            }
            else
            {
                var width = currentRect.Width * 2;
                var height = currentRect.Height * 2;

                currentRect.Width = Math.Min(1, width);
                currentRect.Height = Math.Min(1, height);

                currentRect.X = Math.Max(0, currentRect.X - (width / 4));
                currentRect.Y = Math.Max(0, currentRect.Y - (height / 4));
            }

            _mapView.WindowRect = currentRect;
        }

        private double _mapBasedWindowScale;
        private Rect _loadedGeoRect;
        private bool _resetZoomFlag;
        private DashboardRectangle _lastResetWindowRect;
        #endregion

        /// <summary>
        /// Returns to the loaded view. The full-world default resets the control directly; any
        /// other loaded rectangle is converted to a zoom window. Setting _resetZoomFlag first lets
        /// the window-changed handler record the resulting window as the reset position.
        /// </summary>
        public void ResetZoom()
        {
            var loadedRect = _loadedGeoRect;
            if (loadedRect.X == 0 && loadedRect.Y == 0 && loadedRect.Width == 1d && loadedRect.Height == 1d)
            {
                _mapView.ResetZoom();
            }
            else
            {
                var r = loadedRect;

                // The loaded rectangle is in shifted coordinates. While tile imagery shows, the
                // shapes are unshifted, so offsetX is subtracted to reach the same place.
                if (_mapView.BackgroundContent != null && offsetX != 0)
                {
                    r.X -= offsetX;
                }

                _resetZoomFlag = true;

                _mapView.WindowRect = _mapView.ConvertGeographicToZoom(r, 0);
            }
        }

        /// <summary>
        /// True when the two values differ by strictly less than threshold.
        /// </summary>
        private bool AreDoublesEqual(double val1, double val2, double threshold)
        {
            return Math.Abs(val1 - val2) < threshold;
        }

        /// <summary>
        /// All three loads (main shapes, reference shapes, imagery tiles) must have finished.
        /// </summary>
        public bool IsReadyToRender()
        {
            return _mainShapesReady && _referencesShapesReady && _tilesReady;
        }

        public void Flush()
        {
            _mapView.Flush();
        }
        
        private Rect _lastEnteredShapeBounds;
        private string _lastEnteredShapeName;
        private string _lastEnteredShapeKey;
        private string _lastEnteredShapeDrillDownField;

        private ChoroplethLabelVisibility _labelVisibility;
        private ChoroplethLabelStyle _labelStyle;

        /// <summary>
        /// Parses a new DataTemplate from XAML on every access. The TextBlock binds to the Label,
        /// LabelFontSize and MarkerColor fields that UpdateShapeLabels writes into each record.
        /// </summary>
        private DataTemplate LabelTemplate
        {
            get
            {
                return (DataTemplate)XamlReader.Load(new MemoryStream(Encoding.UTF8.GetBytes(@"<DataTemplate xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/presentation""
                            xmlns:x=""http://schemas.microsoft.com/winfx/2006/xaml"">                        
                        <TextBlock FontSize=""{Binding Path=Item.Fields[LabelFontSize]}""  
                            Text = ""{Binding Path=Item.Fields[Label]}""
                            Foreground=""{ Binding Path = Item.Fields[MarkerColor] }""
                            FontWeight = ""Bold"" 
                            Background = ""Transparent"" />
                        </DataTemplate>")));
            }
        }

        private MapDataSourceInfo _dataSource;
        private GeographicShapeSeries _choroplethSeries;
        private GeographicShapeSeries _referenceSeries;
        private GeographicPolylineSeries _labelLineSeries;
        private GeographicSymbolSeries _labelSeries;

        private ChoroplethMapColorType _mapColorBasedOn;
        /// <summary>
        /// A map with no series contexts is a choropleth. Registering any context makes it a marker
        /// map, which turns on imagery switching, marker highlighting and marker tooltips.
        /// </summary>
        private bool IsChoropleth
        {
            get
            {
                return _seriesContextDictionary == null || _seriesContextDictionary.Count == 0;
            }
        }

        /// <summary>
        /// Shared mapping returned for shapes that match no data or whose value is NaN; RenderMap
        /// fills it slightly lighter or darker than the item background.
        /// </summary>
        private ShapeMapping _noDataInfo;

        /// <summary>
        /// Name of the shape field that last matched the data. GetShapeInfo tries it first, and the
        /// hover handlers read the shape key from it.
        /// </summary>
        private string _cachedKey;

        private ShapefileConverter _mainShapefileConverter;
        private ShapefileConverter _referenceShapefileConverter;
        /// <summary>
        /// Main records pass the data source filter, and reference records are the ones the filter
        /// rejects. Label records are the main records that receive a label.
        /// </summary>
        private IList<ShapefileRecord> ReferenceShapeRecords;
        private IList<ShapefileRecord> MainShapeRecords;
        private IList<ShapefileRecord> LabelShapeRecords;
        /// <summary>
        /// Set once ShiftShapes has run so that the second import callback does not repeat it;
        /// cleared when a new shape load starts.
        /// </summary>
        private bool _shiftPerformed;
        /// <summary>
        /// Longitude offset that ShiftShapes applies to shapes and markers to centre the region; 0
        /// means no shift.
        /// </summary>
        private double offsetX = 0;

        private string _dataLocale;

        private bool _hasNoData;
        /// <summary>
        /// Set when the imagery starts downloading a tile. MapImageryTilesReady acts only after
        /// that, so a ready event with nothing downloaded is ignored.
        /// </summary>
        private bool _imageDownloaded;
        /// <summary>
        /// Direction of the current fade: true fades the tiles in, false fades them out.
        /// </summary>
        private bool _zoomingIn;
        /// <summary>
        /// Prevents a second swap between shapes and tiles from starting while one is still
        /// running.
        /// </summary>
        private bool _isAnimatingTileTransition;

        private ExecutionBlock _mapClickedAction;

        #region Native
        /// <summary>
        /// Subclass entry point that builds the map control and its defaults.
        /// </summary>
        protected void CreateNativeMap()
        {
            RenderMap();
        }

        /// <summary>
        /// Creates fresh series-context storage and the map control with zooming and interaction
        /// off and the overview pane hidden. Hover events are wired here; click events wait for
        /// HookupTooltipEvents. It ends by setting _loadCompleted, which Update and
        /// ShowHeatmapNative require.
        /// </summary>
        private void RenderMap()
        {
            _seriesContextDictionary = new CPDictionary();
            _pendingSeries = new List<Series>();
            _mapView = new XamGeographicMap();
            _mapView.BackgroundContent = null;                         // async callback to set this if needed

            _mapView.Background = new SolidColorBrush(CurrentTheme.ItemBackgroundColor.Native);
            _mapView.OverviewPlusDetailPaneVisibility = Visibility.Hidden;
            _mapView.Zoomable = false;
            _mapView.DefaultInteraction = InteractionState.None;

            _mapView.SeriesMouseEnter += SeriesMouseEnter;
            _mapView.SeriesMouseMove += SeriesMouseMove;
            _mapView.SeriesMouseLeave += SeriesMouseLeave;

            _mapView.ResizeBehavior = MapResizeBehavior.PreserveGeographicWindow;
            _mapView.UseWorldRectForZoomBounds = true;

            _noDataInfo = new NoDataShapeMapping();
            _noDataInfo.AssignFillColor(ColorUtility.LightenOrDarkenColor(CurrentTheme.ItemBackgroundColor.Color, 0.2f));

            AddSubview(_mapView);
            _loadCompleted = true;
        }

        /// <summary>
        /// Handles every window change on marker maps. It checks the imagery threshold, reports the
        /// window as a geographic rectangle in shifted coordinates, and updates the reset and
        /// zoom-out buttons.
        /// </summary>
        private void MapActualWindowRectChanged(object sender, Infragistics.Reveal.RectChangedEventArgs e)
        {
            CheckZoomThreshold(e.NewRect, false);

            var geoRect = _mapView.GetGeographicFromZoom(e.NewRect);
            var windowRect = new DashboardRectangle();
            windowRect.X = geoRect.X;
            // While imagery shows, the shapes are unshifted, so offsetX is added back to keep the
            // reported rectangle in the same shifted coordinates as the loaded rectangle.
            if (_mapView.BackgroundContent != null)
            {
                windowRect.X += offsetX;
            }
            windowRect.Y = geoRect.Y;
            windowRect.Width = geoRect.Width;
            windowRect.Height = geoRect.Height;
            FireZoomChanged(windowRect);

            // A window produced by ResetZoom is remembered. Later windows within 1e-12 of it keep
            // the flag set, so the reset button is disabled only while the view sits at the reset
            // position. The flag is cleared at the end so that each change is evaluated afresh.
            if (_resetZoomFlag)
            {
                _lastResetWindowRect = new DashboardRectangle();
                _lastResetWindowRect.X = e.NewRect.X;
                _lastResetWindowRect.Y = e.NewRect.Y;
                _lastResetWindowRect.Width = e.NewRect.Width;
                _lastResetWindowRect.Height = e.NewRect.Height;
            }
            else if (_lastResetWindowRect != null)
            {
                var areRectsEqual = AreDoublesEqual(_lastResetWindowRect.X, e.NewRect.X, 1E-12)
                                && AreDoublesEqual(_lastResetWindowRect.Y, e.NewRect.Y, 1E-12)
                                && AreDoublesEqual(_lastResetWindowRect.Width, e.NewRect.Width, 1E-12)
                                && AreDoublesEqual(_lastResetWindowRect.Height, e.NewRect.Height, 1E-12);
                _resetZoomFlag = areRectsEqual;
            }

            var wRect = _mapView.WorldRect;
            // Zooming out is allowed while the geographic window is smaller than the world
            // rectangle in either dimension.
            UpdateUIButtons(
                !_resetZoomFlag,
                geoRect.Width < wRect.Width || geoRect.Height < wRect.Height);

            _resetZoomFlag = false;
        }

        /// <summary>
        /// Swaps between the shape series and tile imagery by comparing the window width with
        /// _imageryThreshold. The guard flag makes nested window changes, raised by the WorldRect
        /// and WindowRect writes here, return at once; finally restores the previous value even on
        /// exceptions. Choropleths never swap.
        /// </summary>
        private void CheckZoomThreshold(Rect newRect, bool skipAnimationTransition)
        {
            if (_ignoreWindowRectChangedFlag) { return; }

            var prevVal = _ignoreWindowRectChangedFlag;

            try
            {
                _ignoreWindowRectChangedFlag = true;

                if (IsChoropleth)
                {
                    return;
                }

                _skipTransitionAnimation = skipAnimationTransition;

                bool hasImagery = (_imageryType != MapImageryType.None);
                // Zooming in: imagery is attached only once (while BackgroundContent is null) and
                // only when a type is configured. Tiles use true geography, so a nonzero offset is
                // taken off the world rectangle and the shapes. Zoom bounds are released while the
                // world rectangle moves, and the current window is re-applied.
                if (newRect.Width <= _imageryThreshold)
                {
                    if (hasImagery && _mapView.BackgroundContent == null)
                    {
                        if (offsetX != 0)
                        {
                            _mapView.UseWorldRectForZoomBounds = false;

                            var worldRect = _mapView.ActualWorldRect;
                            worldRect.X -= offsetX;

                            var winRect = _mapView.ActualWindowRect;

                            ShapeRecordUtils.Shift(MainShapeRecords, -offsetX, 0d);
                            if (_showReferenceShapes)
                            {
                                ReferenceShapeRecords = ShapeRecordUtils.Shift(ReferenceShapeRecords, -offsetX, 0d);
                            }

                            _mapView.WorldRect = worldRect;
                            _mapView.WindowRect = winRect;

                            _mapView.UseWorldRectForZoomBounds = true;
                        }

                        // Symbol markers switch to their unshifted longitude so they line up with
                        // the tiles.
                        foreach (Series s in _mapView.Series)
                        {
                            if (s is GeographicProportionalSymbolSeries)
                            {
                                ((GeographicProportionalSymbolSeries)s).LongitudeMemberPath = "Longitude";
                            }
                        }

                        // CreateMapImagery returns null when the type has no usable source. The
                        // fade to tiles does not start here; MapImageryTilesReady starts it once
                        // tiles arrive.
                        _mapView.BackgroundContent = CreateMapImagery();
                    }
                }
                else
                {
                    // Zoomed out past the threshold while imagery shows: swap back to the shapes,
                    // either instantly or animated, unless a swap is already running.
                    if (_mapView.BackgroundContent != null)
                    {
                        if (!_isAnimatingTileTransition)
                        {
                            if (_skipTransitionAnimation)
                            {
                                SetupSwitchFromTileSourceToShapeSeries();
                                PerformSwitchTransition(1.0);
                                FinishSwitchFromTileSourceToShapeSeries();
                            }
                            else
                            {
                                Animate(CurrentTheme.VisualizeAnimationDuration, () =>
                                {
                                    SetupSwitchFromTileSourceToShapeSeries();
                                }, (completed) =>
                                {
                                    FinishSwitchFromTileSourceToShapeSeries();
                                });
                            }
                        }
                    }
                }
            }
            finally
            {
                _ignoreWindowRectChangedFlag = prevVal;
            }
        }

        /// <summary>
        /// Starts a fade to tiles; the shape series stay visible until the fade finishes.
        /// </summary>
        private void SetupSwitchFromShapeSeriesToTileSource()
        {
            _zoomingIn = true;
            _isAnimatingTileTransition = true;
        }

        /// <summary>
        /// Ends a fade to tiles: applies the final frame, then hides the shape series so only the
        /// imagery draws.
        /// </summary>
        private void FinishSwitchFromShapeSeriesToTileSource()
        {
            AnimationTick(1d);
            _choroplethSeries.Visibility = Visibility.Collapsed;
            if (_showReferenceShapes)
            {
                _referenceSeries.Visibility = Visibility.Collapsed;
            }
            _isAnimatingTileTransition = false;
            _skipTransitionAnimation = false;
        }

        /// <summary>
        /// Starts a fade back to shapes: the reference records are shifted again and both shape
        /// series are made visible so they can fade in.
        /// </summary>
        private void SetupSwitchFromTileSourceToShapeSeries()
        {
            _isAnimatingTileTransition = true;
            _zoomingIn = false;
            if (_showReferenceShapes)
            {
                ReferenceShapeRecords = ShapeRecordUtils.Shift(ReferenceShapeRecords, offsetX, 0d);
                _referenceSeries.Visibility = Visibility.Visible;
            }

            _choroplethSeries.Visibility = Visibility.Visible;
        }

        /// <summary>
        /// Ends the fade to shapes. It removes the imagery, shifts the main records again, points
        /// symbol markers back at ShiftedLongitude and moves the world rectangle by +offsetX,
        /// mirroring the zoom-in branch of CheckZoomThreshold.
        /// </summary>
        private void FinishSwitchFromTileSourceToShapeSeries()
        {
            _mapView.BackgroundContent = null;
            ShapeRecordUtils.Shift(MainShapeRecords, offsetX, 0d);

            foreach (Series s in _mapView.Series)
            {
                if (s is GeographicProportionalSymbolSeries)
                {
                    ((GeographicProportionalSymbolSeries)s).LongitudeMemberPath = "ShiftedLongitude";
                }
            }

            if (offsetX != 0)
            {
                _mapView.UseWorldRectForZoomBounds = false;

                var worldRect = _mapView.ActualWorldRect;
                worldRect.X += offsetX;

                var winRect = _mapView.ActualWindowRect;

                _mapView.WorldRect = worldRect;
                _mapView.WindowRect = winRect;

                _mapView.UseWorldRectForZoomBounds = true;
            }

            _isAnimatingTileTransition = false;
            _skipTransitionAnimation = false;
        }

        /// <summary>
        /// Cross-fades imagery and shapes. The imagery opacity equals the progress when zooming in
        /// and its complement when zooming out, and the shapes get what remains: at 0.3 zooming in,
        /// imagery is 0.3 and shapes 0.7. Does nothing when no imagery is attached.
        /// </summary>
        private void PerformSwitchTransition(double percentComplete)
        {
            GeographicMapImagery imagery = (GeographicMapImagery)_mapView.BackgroundContent;

            if (imagery != null)
            {
                double opacity = _zoomingIn ? percentComplete : (1.0 - percentComplete);
                imagery.Opacity = opacity;
                _choroplethSeries.Opacity = 1.0 - opacity;
                if (_showReferenceShapes)
                {
                    _referenceSeries.Opacity = (1.0 - opacity);
                    _referenceSeries.RenderSeries(false);
                }

                _choroplethSeries.RenderSeries(false);
            }
        }

        /// <summary>
        /// Hook for subclasses; receives the visible area in shifted geographic coordinates.
        /// </summary>
        public virtual void FireZoomChanged(DashboardRectangle zoomRect)
        {
        }

        /// <summary>
        /// Hook for subclasses to enable or disable their reset and zoom-out controls.
        /// </summary>
        public virtual void UpdateUIButtons(bool canReset, bool canZoomOut)
        {
        }

        /// <summary>
        /// Runs after a refresh once ShiftShapes has subscribed it. It waits for a non-empty
        /// viewport and a render size that matches the viewport in at least one dimension, then
        /// unsubscribes itself so the first view is set only once per load.
        /// </summary>
        private void MapRefreshCompleted(object sender, EventArgs e)
        {
            if (MainShapeRecords == null)
            {
                return;
            }

            {
                var effectiveViewport = _mapView.EffectiveViewport;
                if (effectiveViewport.IsEmpty)
                { 
                    return;
                }
            }

            if (_mapView.RenderSize.Width != _mapView.ViewportRect.Width &&
                _mapView.RenderSize.Height != _mapView.ViewportRect.Height)
            {
                return;
            }
            
            // If we got here, this is the first time we have worked with an actual configured control. It's safe to continue.

            _mapView.RefreshCompleted -= MapRefreshCompleted;

            // Converter bounds narrower than 330 degrees are shifted by offsetX and wrapped back
            // into −180..180 by 360 degrees; for example, X −200 becomes 160. Wider bounds are
            // recomputed from the shifted records instead.
            Rect mainShapeBounds = _mainShapefileConverter.GetWorldBounds(true);

            if (mainShapeBounds.Width < 330)
            {
                mainShapeBounds.X += offsetX;
                if (mainShapeBounds.X < -180)
                {
                    mainShapeBounds.X += 360;
                }
                else if (mainShapeBounds.X + mainShapeBounds.Width > 180)
                {
                    mainShapeBounds.X -= 360;
                }
            }
            else
            {
                mainShapeBounds = ShapeRecordUtils.GetShapesBounds(MainShapeRecords);
            }

            _mapView.WorldRect = mainShapeBounds;
            _mapBasedWindowScale = _mapView.ActualWindowScale;

            _loadedGeoRect = mainShapeBounds;

            // A stored initial zoom replaces the shape bounds as the loaded view.
            if (_initialZoomRect != null)
            {
                _loadedGeoRect = new Rect(_initialZoomRect.X, _initialZoomRect.Y, _initialZoomRect.Width, _initialZoomRect.Height);
            }


            _mapView.WindowRect = _mapView.ConvertGeographicToZoom(_loadedGeoRect, 0);

            // Marker maps apply the threshold at once without animation and then track window
            // changes. The zoom-out button is enabled when the loaded view is smaller than the
            // world.
            if (!IsChoropleth)
            {
                CheckZoomThreshold(_mapView.ActualWindowRect, true);

                _mapView.ActualWindowRectChanged += MapActualWindowRectChanged;

                var scale = _mapView.ActualWindowScale;
                var worldRect = _mapView.WorldRect;
                UpdateUIButtons(false, _loadedGeoRect.Width < worldRect.Width || _loadedGeoRect.Height < worldRect.Height);
            }
            else
            {
                // Slight hack for handling overview pane when size changes.
                _mapView.ActualWindowRectChanged += delegate
                {
                    // Choropleths snap back to the full view on every window change. The flag
                    // stops the window change raised by ResetZoom itself from recursing.
                    if (_inWinRectChanged) { return; }

                    var prevVal = _inWinRectChanged;

                    try
                    {
                        _inWinRectChanged = true;
                        _mapView.ResetZoom();
                    }
                    finally
                    {
                        _inWinRectChanged = prevVal;
                    }
                };
            }
        }

        /// <summary>
        /// Drops the imported records, so a pending MapRefreshCompleted returns early, and unhooks
        /// the marker-map window handler.
        /// </summary>
        public void ResetMap()
        {
            ReferenceShapeRecords = null;
            MainShapeRecords = null;
            LabelShapeRecords = null;
            _mapView.ActualWindowRectChanged -= MapActualWindowRectChanged;
        }

        /// <summary>
        /// Leaving the choropleth series clears the recorded shape, and leaving a marker removes
        /// its highlight. Other shape series are ignored.
        /// </summary>
        private void SeriesMouseLeave(object sender, ChartMouseEventArgs e)
        {
            if(e.Series == _choroplethSeries)
            {
                _lastEnteredShapeName = null;
                _lastEnteredShapeKey = null;
                _lastEnteredShapeDrillDownField = null;
                _lastEnteredShapeBounds = Rect.Empty;
            }
            else if (!(e.Series is GeographicShapeSeries))
            {
                var marker = (MapMarker)e.Item;
                if (marker == null)
                {
                    return;
                }
                RemoveHighlightMarker(marker);
            }
        }

        /// <summary>
        /// On choropleths, records the hovered shape's name, its data key read through _cachedKey,
        /// its drill-down value and the bounds of its largest part for tooltip placement. Nothing
        /// is recorded until some shape has matched the data and set _cachedKey. On marker maps,
        /// the hovered marker is highlighted.
        /// </summary>
        private void SeriesMouseEnter(object sender, ChartMouseEventArgs e)
        {
            if(IsChoropleth)
            {
                if (e.Series == _choroplethSeries)
                {
                    if (e.Item == null)
                    {
                        _lastEnteredShapeName = null;
                        _lastEnteredShapeKey = null;
                        _lastEnteredShapeDrillDownField = null;
                        _lastEnteredShapeBounds = Rect.Empty;
                        return;
                    }

                    string key = _cachedKey;
                    if (CPStringUtility.IsNullOrEmpty(key))
                    {
                        return;
                    }

                    var shapeRec = (ShapefileRecord)e.Item;
                    _lastEnteredShapeName = (string)shapeRec.Fields["Name"];
                    _lastEnteredShapeKey = (string)shapeRec.Fields[key];
                    var drillDownField = _dataSource.DrillDownField;
                    // When the record lacks the drill-down field, the value from an earlier shape
                    // is left in place.
                    if (shapeRec.Fields.ContainsKey(drillDownField))
                    {
                        _lastEnteredShapeDrillDownField = (string)shapeRec.Fields[drillDownField];
                    }
                    _lastEnteredShapeBounds = ShapeUtils.GetPointsBounds(ShapeUtils.GetShapeWithBiggestSize(shapeRec.Points));
                }
            }
            else if (!(e.Series is GeographicShapeSeries))
            {
                var marker = (MapMarker)e.Item;
                if (marker == null)
                {
                    return;
                }
                AddHighlightMarker(marker);
            }
        }

        /// <summary>
        /// Repeats the SeriesMouseEnter logic, so moving from one shape or marker to another
        /// without a leave event still updates the recorded item.
        /// </summary>
        private void SeriesMouseMove(object sender, ChartMouseEventArgs e)
        {
            if(IsChoropleth)
            {
                if (e.Series == _choroplethSeries)
                {
                    if (e.Item == null)
                    {
                        _lastEnteredShapeName = null;
                        _lastEnteredShapeKey = null;
                        _lastEnteredShapeDrillDownField = null;
                        _lastEnteredShapeBounds = Rect.Empty;
                        return;
                    }

                    string key = _cachedKey;
                    if (CPStringUtility.IsNullOrEmpty(key))
                    {
                        return;
                    }

                    var shapeRec = (ShapefileRecord)e.Item;
                    _lastEnteredShapeName = (string)shapeRec.Fields["Name"];
                    _lastEnteredShapeKey = (string)shapeRec.Fields[key];
                    var drillDownField = _dataSource.DrillDownField;
                    if (shapeRec.Fields.ContainsKey(drillDownField))
                    {
                        _lastEnteredShapeDrillDownField = (string)shapeRec.Fields[drillDownField];
                    }
                    _lastEnteredShapeBounds = ShapeUtils.GetPointsBounds(ShapeUtils.GetShapeWithBiggestSize(shapeRec.Points));
                }
            }
            else if (!(e.Series is GeographicShapeSeries))
            {
                var marker = (MapMarker)e.Item;
                if (marker == null)
                {
                    return;
                }
                AddHighlightMarker(marker);
            }
        }

        /// <summary>
        /// Keeps the RGB channels and replaces the alpha (0..255).
        /// </summary>
        private Color WithAlpha(Color c, byte alpha)
        {
            return Color.FromArgb(alpha, c.R, c.G, c.B);
        }

        /// <summary>
        /// The default runs the block at once; subclasses may defer it.
        /// </summary>
        public virtual void OnMapReady(ExecutionBlock block)
        {
            block.Invoke();
        }

        /// <summary>
        /// Builds the tile source for the configured type, choosing a dark or light style from
        /// _useDarkTheme; types without a usable source return null. The source starts fully
        /// transparent and marks tiles as not ready until MapImageryTilesReady fires.
        /// </summary>
        private GeographicMapImagery CreateMapImagery()
        {
            GeographicMapImagery mapImagery = null;
            switch (_imageryType)
            {
                case MapImageryType.None:
                    return null;
                case MapImageryType.Esri:
                    mapImagery = new ArcGISOnlineMapImagery
                    {
                        MapServerUri = _useDarkTheme ? "https://services.arcgisonline.com/ArcGIS/rest/services/Canvas/World_Dark_Gray_Base/MapServer" :
                                                       "https://services.arcgisonline.com/ArcGIS/rest/services/Canvas/World_Light_Gray_Base/MapServer",
                        UserToken = _imageryApiKey
                    };
                    break;
                case MapImageryType.Bing:
                    mapImagery = new BingMapsMapImagery
                    {
                        ImageryStyle = _useDarkTheme ? BingMapsImageryStyle.Dark : BingMapsImageryStyle.CanvasLight, 
                        ApiKey = _imageryApiKey,
                        IsDeferredLoad = false
                    };
                    break;
                case MapImageryType.MapBox:
                    mapImagery = new OpenStreetMapImagery
                    {
                        TilePath = _useDarkTheme ? "https://api.mapbox.com/styles/v1/mapbox/dark-v9/tiles/256/{Z}/{X}/{Y}?access_token=" + _imageryApiKey :
                                              "https://api.mapbox.com/styles/v1/mapbox/light-v10/tiles/256/{Z}/{X}/{Y}?access_token=" + _imageryApiKey
                    };
                    break;
                case MapImageryType.OpenStreetMap:
                    // This type has no built-in path and needs a tile path supplied by the caller.
                    if (String.IsNullOrEmpty(_imageryApiUrl))
                    {
                        return null;
                    }
                    mapImagery = new OpenStreetMapImagery
                    {
                        TilePath = _imageryApiUrl
                    };
                    break;
                default:
                    return null;
            }

            // The download handler sets _imageDownloaded, which the ready handler checks before
            // acting.
            mapImagery.DownloadingImage += MapImageryDownloadingImage;
            _tilesReady = false;
            mapImagery.ImageTilesReady += MapImageryTilesReady;
            mapImagery.Opacity = 0;

            return mapImagery;
        }

        /// <summary>
        /// Once downloaded tiles are ready, unhooks both handlers, marks the tiles ready and fades
        /// from shapes to tiles. The fade is skipped when the imagery was removed in the meantime
        /// or a swap is already running.
        /// </summary>
        private void MapImageryTilesReady(object sender, EventArgs e)
        {
            if (_imageDownloaded)
            {
                _imageDownloaded = false;
                var mapImagery = (GeographicMapImagery)sender;
                mapImagery.DownloadingImage -= MapImageryDownloadingImage;
                _tilesReady = true;
                mapImagery.ImageTilesReady -= MapImageryTilesReady;
                if (_mapView.BackgroundContent == null)
                {
                    return;
                }
                if (!_isAnimatingTileTransition)
                {
                    if (_skipTransitionAnimation)
                    {
                        SetupSwitchFromShapeSeriesToTileSource();
                        PerformSwitchTransition(1.0);
                        FinishSwitchFromShapeSeriesToTileSource();
                    }
                    else
                    {
                        Animate(CurrentTheme.VisualizeAnimationDuration, () =>
                        {
                            SetupSwitchFromShapeSeriesToTileSource();
                        }, (completed) =>
                        {
                            FinishSwitchFromShapeSeriesToTileSource();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Each animation frame passes its progress (0..1) on to the cross-fade.
        /// </summary>
        public override void AnimationTick(double percent)
        {
            base.AnimationTick(percent);
            PerformSwitchTransition(percent);
        }

        private void MapImageryDownloadingImage(object sender, DownloadingMultiScaleImageEventArgs args)
        {
            _imageDownloaded = true;
        }

        /// <summary>
        /// Stores the imagery settings without re-checking the current window; a new type takes
        /// effect at the next threshold check.
        /// </summary>
        public void SetMapImagery(MapImageryType type, int threshold, string api, string url, bool darkTheme)
        {
            UpdateThreshold(threshold, false);
            _imageryType = type;
            _imageryApiKey = api;
            _imageryApiUrl = url;
            _useDarkTheme = darkTheme;
        }

        /// <summary>
        /// Maps a 0..10 setting to a window-width threshold. Each step multiplies it by (1 −
        /// factor), where the factor starts at 0.35 and shrinks by 5% per step. 0 gives 1, so
        /// imagery shows even at full view; 1 gives 0.65; 2 gives 0.65 × 0.6675 ≈ 0.434; 10 gives
        /// 0, so only a zero-width window would show imagery.
        /// </summary>
        public void UpdateThreshold(int threshold, bool evaluateThreshold)
        {
            threshold = Math.Max(0, Math.Min(10, threshold));

            float thresh = 1.0f;
            float scaleFactor = 0.35f;

            if (threshold == 10)
            {
                thresh = 0;
            }
            else
            {
                for (int i = 0; i < threshold; i++)
                {
                    thresh *= (1.0f - scaleFactor);
                    scaleFactor *= 0.95f;
                }
            }

            // The window is re-checked only when the value actually changed and the caller asked
            // for it.
            if (thresh != _imageryThreshold)
            {
                _imageryThreshold = thresh;
                if (evaluateThreshold)
                {
                    CheckZoomThreshold(_mapView.ActualWindowRect, true);
                }
            }
        }

        public virtual void SetApiKey(string key)
        {
            _imageryApiKey = key;
        }

        /// <summary>
        /// Passes the heat points to the tile generator as parallel longitude, latitude and value
        /// arrays, weighting each point as 10, then clears cached tiles. Does nothing before
        /// RenderMap, or before a heat series has created the generator.
        /// </summary>
        protected void ShowHeatmapNative(object collection)
        {
            ObservableCollection<LatLng> markers = (ObservableCollection<LatLng>)collection;
            var count = markers.Count;
            if (_loadCompleted && _tileGenerator != null)
            {
                double[] latArr = new double[count];
                double[] lonArr = new double[count];
                double[] valArr = new double[count];

                for (int i = 0; i < count; i++)
                {
                    LatLng marker = markers[i];
                    latArr[i] = marker.latitude;
                    lonArr[i] = marker.longitude;
                    valArr[i] = 10;
                }

                _tileGenerator.XValues = lonArr;
                _tileGenerator.YValues = latArr;
                _tileGenerator.Values = valArr;
                _heatTileImagery.TileGenerator = _tileGenerator;
                _heatTileImagery.ClearTileCache();
            }
        }

        /// <summary>
        /// Does nothing until RenderMap has run; subclasses do the work in UpdateMap.
        /// </summary>
        public void Update()
        {
            if (_loadCompleted)
            {
                UpdateMap();
            }
        }

        protected virtual void UpdateMap()
        {
            // Override in child class
        }

        public void AddHeatPointToSeriesContext(SeriesContext context, LatLng marker)
        {
            context.DataSource.Add(marker);
        }

        /// <summary>
        /// Heat series hold LatLng points; every other type holds MapMarker objects.
        /// </summary>
        public object CreateBindableCollection(bool isHeat)
        {
            if (!isHeat)
            {
                return new ObservableCollection<MapMarker>();
            }

            return new ObservableCollection<LatLng>();
        }

        /// <summary>
        /// Stamps the current offset on the marker. Heat contexts keep only its position.
        /// </summary>
        protected void AddMarkerToSeriesContextNative(SeriesContext context, MapMarker marker)
        {
            marker.LongitudeOffset = offsetX;
            if (context.Type == MapSeriesType.Heat)
            {
                AddHeatPointToSeriesContext(context, marker.Position);
            }
            else
            {
                context.DataSource.Add(marker);
            }
        }

        /// <summary>
        /// Registering any context turns the map into a marker map (see IsChoropleth); a repeated
        /// name replaces the earlier context.
        /// </summary>
        protected void AddSeriesContextNative(SeriesContext context)
        {
            _seriesContextDictionary[context.Name] = context;
        }

        /// <summary>
        /// Builds the map series for one context and queues it in _pendingSeries; nothing appears
        /// until AdjustMarkersAndAddSeries adds the queue.
        /// </summary>
        private void AddSeriesNative(SeriesContext context)
        {
            Series new_series = null;

            var snapshot = (MapSnapshot)_lastSnapshot;

            var seriesType = context.Type;
            switch (seriesType)
            {
                case MapSeriesType.Heat:
                    // The heat scale runs from faint blue to red with rising alpha, and the
                    // offsets place each colour along 0..1 of the value range.
                    _tileGenerator = new HeatTileGenerator();
                    _tileGenerator.BlurRadius = 3;
                    _tileGenerator.MaxBlurRadius = 20;
                    _tileGenerator.UseBlurRadiusAdjustedForZoom = true;
                    _tileGenerator.MinimumValue = 1;
                    _tileGenerator.ScaleColors = new Color[]{
                                                WithAlpha(Colors.Blue, 30),
                                                WithAlpha(Colors.Cyan, 80),
                                                WithAlpha(Colors.LimeGreen, 120),
                                                WithAlpha(Colors.Yellow, 160),
                                                WithAlpha(Colors.Red, 180) };
                    _tileGenerator.ScaleColorOffsets = new double[] { 0.0, 0.15, 0.20, 0.45, 1.0 };
                    _tileGenerator.UseGlobalMinMaxAdjustedForZoom = true;

                    _heatTileImagery = new TileGeneratorMapImagery();

                    new_series = new GeographicTileSeries
                    {
                        Name = context.Name,
                        TileImagery = _heatTileImagery
                    };
                    break;
                case MapSeriesType.Symbol:
                case MapSeriesType.ProportionalSymbol:
                    // Symbol and proportional contexts share one series type; only proportional
                    // ones bind the Radius member.
                    _isProportional = context.Type == MapSeriesType.ProportionalSymbol;

                    var series = new GeographicProportionalSymbolSeries();
                    series.Name = context.Name;
                    series.LatitudeMemberPath = "Latitude";
                    series.LongitudeMemberPath = "ShiftedLongitude";
                    series.FillMemberPath = "ColorIndex";
                    series.MaximumMarkers = 1000;
                    series.MarkerThickness = 1;
                    series.MarkerOutlineBrightness = -0.2;

                    // The brush and size scales are created once and shared by every symbol
                    // series, so colour indexes and sizes compare across series.
                    if(_valueBrushScale == null)
                    {
                        UpdateValueBrushScale();
                    }
                    series.FillScale = _valueBrushScale;

                    // The highlight copy gets a black outline and ignores hit tests, so the
                    // pointer keeps reaching the real marker underneath.
                    if (context.IsHighlight)
                    {
                        series.MarkerOutline = new SolidColorBrush(Colors.Black);
                        series.IsHitTestVisible = false;

                        _highlightSeries = series;
                        series.MarkerThickness = 1.5;
                        series.MarkerOutlineBrightness = double.NaN;
                    }
                    else
                    {
                        series.MarkerOutlineUsesFillScale = true;
                    }

                    if (_sizeScale == null)
                    {
                        _sizeScale = new SizeScale();
                        AdjustMarkerSizes(_sizeScale);
                    }
                    series.RadiusScale = _sizeScale;
                    series.RadiusScaleUseGlobalValues = true;

                    if (_isProportional)
                    {
                        series.RadiusMemberPath = "Radius";
                    }

                    // Markers are sorted by radius, largest first, then copied into an observable
                    // collection that the series binds to.
                    context.DataSource.Sort((x, y) => ((MapMarker)y).Radius.CompareTo(((MapMarker)x).Radius));
                    var ds = new ObservableCollection<MapMarker>();
                    for (var i = 0; i < context.DataSource.Count; i++)
                    {
                        ds.Add((MapMarker)context.DataSource[i]);
                    }

                    series.ItemsSource = ds;
                    series.MarkerType = GetMarkerType(context.SeriesIndex);

                    new_series = series;
                    break;
                // High-density scatter binds the raw Longitude and the context's own collection.
                case MapSeriesType.HDScatter:
                    var hdSeries = new GeographicHighDensityScatterSeries()
                    {
                        Name = context.Name,
                        LatitudeMemberPath = "Latitude",
                        LongitudeMemberPath = "Longitude",
                        ItemsSource = context.DataSource
                    };
                    new_series = hdSeries;
                    break;
            }

            _pendingSeries.Add(new_series);
        }

        /// <summary>
        /// Rebuilds the brush list from the snapshot. Range colouring uses shades of the first
        /// colour; the other types use the palette as it is. The scale runs from 0 to n − 1, so a
        /// marker's ColorIndex selects the brush at that index.
        /// </summary>
        public void UpdateValueBrushScale()
        {
            if(_valueBrushScale == null)
            {
                _valueBrushScale = new ValueBrushScale();
            }
            else
            {
                _valueBrushScale.Brushes.Clear();
            }

            var snapshot = (MapSnapshot)_lastSnapshot;
            int[] colorArray = snapshot.colorizationType == MapColorizationType.RangeOfValues ?
                                    MapUtilities.GetColorShades(snapshot.colors[0], MapSnapshot.GetNumberOfShades()) : snapshot.colors;

            _valueBrushScale.MinimumValue = 0;
            _valueBrushScale.MaximumValue = colorArray.Length - 1;
            foreach (var c in colorArray)
            {
                _valueBrushScale.Brushes.Add(new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(c)));
            }
        }

        /// <summary>
        /// Distinct shapes apply only with category grouping and the option turned on; in every
        /// other case markers are circles. The series index picks the symbol.
        /// </summary>
        private MarkerType GetMarkerType(int seriesIndex)
        {
            var snapshot = (MapSnapshot)_lastSnapshot;
            if (!snapshot.useDifferentMarkerShapes || snapshot.colorizationType != MapColorizationType.CategoryGrouping)
            {
                return MarkerType.Circle;
            }
            switch (VisualizationHelper.GetMarkerSymbolForIndex(seriesIndex))
            {
                default:
                    return MarkerType.Circle;
                case MarkerSymbol.Circle:
                    return MarkerType.Circle;
                case MarkerSymbol.Triangle:
                    return MarkerType.Triangle;
                case MarkerSymbol.Square:
                    return MarkerType.Square;
                case MarkerSymbol.Diamond:
                    return MarkerType.Diamond;
                case MarkerSymbol.Pyramid:
                    return MarkerType.Pyramid;
                case MarkerSymbol.Pentagon:
                    return MarkerType.Pentagon;
                case MarkerSymbol.Hexagon:
                    return MarkerType.Hexagon;
                case MarkerSymbol.Tetragram:
                    return MarkerType.Tetragram;
                case MarkerSymbol.Pentagram:
                    return MarkerType.Pentagram;
                case MarkerSymbol.Hexagram:
                    return MarkerType.Hexagram;
            }
        }

        /// <summary>
        /// Sizes markers from the smaller map side. The minimum is max(8, 1.5% of it); the maximum
        /// is max(8, 7%) for proportional series and max(8, 1.5%) otherwise. A 600-pixel side gives
        /// 9..42 for proportional and 9..9 for plain symbols. Skipped while the map has no explicit
        /// Width or Height.
        /// </summary>
        private void AdjustMarkerSizes(SizeScale scale)
        {
            if (scale == null || Double.IsNaN(_mapView.Width) || Double.IsNaN(_mapView.Height))
            {
                return;
            }

            var mapSize = Math.Min(_mapView.Width, _mapView.Height);
            var minValue = Math.Max(8, mapSize * 0.015);
            var sizeRange = Math.Max(8, (mapSize * (_isProportional ? 0.07 : 0.015))) - minValue;
            scale.MinimumValue = minValue;
            scale.MaximumValue = minValue + sizeRange;
        }

        /// <summary>
        /// Places the map below the legend band, offsetting it only when the canvas has layers,
        /// then resizes the markers for the new size.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
			base.SizeChanged(w, h);

            var snapshot = (MapSnapshot)_lastSnapshot;
            var legendOffset = (canvas.Layers.Count > 0) ? snapshot.legendTopOffset : 0f;
            base.MeasureView(_mapView, 0, legendOffset, w, h - legendOffset);

            AdjustMarkerSizes(_sizeScale);
        }

        public void ClearBackgroundContent()
        {
            _mapView.BackgroundContent = null;
        }

        /// <summary>
        /// Removes every series and context, which returns the map to choropleth mode, and drops
        /// the size scale so the next symbol series recreates it.
        /// </summary>
        public void ClearSeries()
        {
            _mapView.Series.Clear();
            _pendingSeries.Clear();
            _seriesContextDictionary.Clear();
            _sizeScale = null;
            _isProportional = false;
        }

        /// <summary>
        /// Starts a choropleth load for a region. It keeps the table and mappings for colouring,
        /// creates the shape, reference and label series and the two shapefile converters, and
        /// points the converters at the region's files, either now or when the file store reports
        /// them ready. A missing region shows the error state only when mappings were supplied.
        /// </summary>
        public void CreateChoroplethNative(String mapRegion, int valueStartIndex, int valueColumnCount, IDataTable table, CPDictionary mappings)
        {
            var snapshot = (MapSnapshot)_lastSnapshot;

            _cachedKey = null;
            _hasNoData = false;

            _table = table;
            _valueStartIndex = valueStartIndex;
            _valueColumnCount = valueColumnCount;
            _mappingCache = mappings;

            _dataSource = MapFileDataStore.Instance.GetInfo(mapRegion);
            if(_dataSource == null)
            {
                if (mappings != null)
                {
                    SetErrorVisibility(false, true);
                }
                return;
            }

            // Reference shapes exist only when the region has a filter keyword; they get a faint
            // fill and a transparent stroke.
            _showReferenceShapes = !CPStringUtility.IsNullOrEmpty(_dataSource.FilterKeyword);
            _choroplethSeries = new GeographicShapeSeries();
            _choroplethSeries.ShowDefaultTooltip = false;
            _choroplethSeries.Name = "choroplethSeries";
            _choroplethSeries.ShapeMemberPath = "Points";

            if (_showReferenceShapes)
            {    
                _referenceSeries = new GeographicShapeSeries();
                _referenceSeries.ShowDefaultTooltip = false;
                _referenceSeries.Name = "referenceSeries";
                _referenceSeries.ShapeMemberPath = "Points";

                Style refShapeStyle = new Style(typeof(System.Windows.Shapes.Path));
                refShapeStyle.Setters.Add(new Setter(System.Windows.Shapes.Path.FillProperty, new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(ColorUtility.LightenOrDarkenColor(CurrentTheme.ItemBackgroundColor.Color, 0.05f)))));
                refShapeStyle.Setters.Add(new Setter(System.Windows.Shapes.Path.StrokeProperty, new SolidColorBrush(Colors.Transparent)));
                refShapeStyle.Setters.Add(new Setter(System.Windows.Shapes.Path.StrokeThicknessProperty, 0.3));
                _referenceSeries.ShapeStyle = refShapeStyle;
            }

            if(_labelVisibility != ChoroplethLabelVisibility.None)
            {
                _labelSeries = new GeographicSymbolSeries();
                _labelSeries.ShowDefaultTooltip = false;
                _labelSeries.Name = "labelSeries";
                _labelSeries.IsHitTestVisible = false;

                _labelLineSeries = new GeographicPolylineSeries();
                _labelLineSeries.ShowDefaultTooltip = false;
                _labelLineSeries.Name = "labelSeries";
                _labelLineSeries.IsHitTestVisible = false;
            }

            _mainShapefileConverter = new ShapefileConverter();
            // Each converter gets a filter and an import-completed handler; the two handlers
            // together decide when ShiftShapes runs.
            _mainShapefileConverter.Filter += OnFilterRecordMainSeries;
            _mainShapefileConverter.ImportCompleted += OnShapesImportedMainSeries;

            _referenceShapefileConverter = null;
            if (_showReferenceShapes)
            {
                _referenceShapefileConverter = new ShapefileConverter();
                _referenceShapefileConverter.Filter += OnFilterRecordReferenceSeries;
                _referenceShapefileConverter.ImportCompleted += OnShapesImportedReferenceSeries;
            }

            // Clearing the ready flags here keeps IsReadyToRender false until the imports
            // complete; both converters read the same files and differ only in their filters.
            var getShapesBlock = new ExecutionBlock( () => 
            {
                _shiftPerformed = false;
                _mainShapesReady = false;
                var shpUri = new Uri(MapFileDataStore.GetMapInfoShp(_dataSource), UriKind.Absolute);
                var dbfUri = new Uri(MapFileDataStore.GetMapInfoDbf(_dataSource), UriKind.Absolute);
                _mainShapefileConverter.ShapefileSource = shpUri;
                _mainShapefileConverter.DatabaseSource = dbfUri;

                if (_referenceShapefileConverter != null)
                {
                    _referencesShapesReady = false;
                    _referenceShapefileConverter.ShapefileSource = shpUri;
                    _referenceShapefileConverter.DatabaseSource = dbfUri;
                }
            });

            // Without value columns the shapes get the flat no-data style; otherwise the style
            // selector colours each shape from fields written after import.
            if (_valueStartIndex == -1)
            {
                AssignNoValuesStyle(_choroplethSeries);
            }
            else
            {
                _styleSelector = new RevealStyleSelector();
                _choroplethSeries.ShapeStyleSelector = _styleSelector;
            }

            if (CPStringUtility.IsNullOrEmpty(MapFileDataStore.GetMapInfoShp(_dataSource)) || CPStringUtility.IsNullOrEmpty(MapFileDataStore.GetMapInfoDbf(_dataSource)))
            {
                MapFileDataStore.WhenReady(_dataSource.Id, getShapesBlock);
            }
            else
            {
                getShapesBlock.Invoke();
            }

            // The reference series is inserted at index 0 after the choropleth series, so it ends
            // up first in the series list.
            _mapView.Series.Insert(0, _choroplethSeries);
            if (_showReferenceShapes)
            {
                _mapView.Series.Insert(0, _referenceSeries);
            }

        }

        /// <summary>
        /// Records raised by a converter that is no longer current are excluded, so a replaced load
        /// adds no shapes.
        /// </summary>
        private void OnFilterRecordMainSeries(object sender, ShapeFilterRecordEventArgs e)
        {
            var isValid = _mainShapefileConverter == sender;

            if (!isValid)
            {
                e.ShouldInclude = false;
                return;
            }

            e.ShouldInclude = ShapeRecordUtils.IncludeInFilter(e.Record, _dataSource.FilterField, _dataSource.FilterKeyword);
        }

        /// <summary>
        /// Keeps exactly the records that the main filter rejects, so no shape appears in both
        /// series.
        /// </summary>
        private void OnFilterRecordReferenceSeries(object sender, ShapeFilterRecordEventArgs e)
        {
            var isValid = _referenceShapefileConverter == sender;

            if (!isValid)
            {
                e.ShouldInclude = false;
                return;
            }

            e.ShouldInclude = !ShapeRecordUtils.IncludeInFilter(e.Record, _dataSource.FilterField, _dataSource.FilterKeyword);
        }

        /// <summary>
        /// Runs once both imports are ready. When the region requests it, all shapes move
        /// horizontally by offsetX to centre the region. The records are then bound, marker series
        /// and labels are built, and MapRefreshCompleted is hooked to set the first view.
        /// </summary>
        private void ShiftShapes()
        {
            if (_mainShapesReady && _referencesShapesReady)
            {
                Rect maxBounds = new Rect(0, 0, 0, 0);

                if (_dataSource.ShiftPointsAndWorldRect)
                {
                    var points = ShapeRecordUtils.GetPoints(MainShapeRecords);
                    var factualRect = ShapeUtils.GetPointsBounds(points);

                    // Simple case: shapes spanning longitudes 10..30 have centre 20, so offsetX is
                    // −20 and they end up spanning −10..10.
                    if (factualRect.Left < 0 && factualRect.Right > 0 && factualRect.Width > 180)
                    {
                        // Regions wider than 180 degrees that cross longitude 0: the bounds are
                        // measured on the points shifted by −longitude, and the offset adds that
                        // longitude back, giving the negated centre of the shifted shape rather
                        // than of the raw box.
                        double longitude = ShapeUtils.GetLongitudeLargest(points, -180, -25);
                        longitude = 180 + longitude + 1;
                        maxBounds = ShapeUtils.GetShapesBounds(ShapeUtils.ShiftPoints(points, -longitude, 0));
                        offsetX = -(maxBounds.Left + maxBounds.Width / 2 + longitude);
                    }
                    else
                    {
                        var center = ShapeUtils.GetBoundsCenter(factualRect);
                        offsetX = -center.X;
                    }
                    MainShapeRecords = ShapeRecordUtils.Shift(MainShapeRecords, offsetX, 0);
                    if (_showReferenceShapes)
                    {
                        ReferenceShapeRecords = ShapeRecordUtils.Shift(ReferenceShapeRecords, offsetX, 0);
                        _referenceSeries.ItemsSource = ReferenceShapeRecords;
                    }
                    _choroplethSeries.ItemsSource = MainShapeRecords;

                    // Same bounds shift and 360-degree wrap as in MapRefreshCompleted.
                    maxBounds = _mainShapefileConverter.GetWorldBounds(true);
                    if (maxBounds.Width < 330)
                    {
                        maxBounds.X += offsetX;
                        if (maxBounds.X < -180)
                        {
                            maxBounds.X += 360;
                        }
                        else if (maxBounds.X + maxBounds.Width > 180)
                        {
                            maxBounds.X -= 360;
                        }
                    }
                    else
                    {
                        maxBounds = ShapeRecordUtils.GetShapesBounds(MainShapeRecords);
                    }

                    _mapView.WorldRect = maxBounds;
                }
                else
                {
                    // No shift requested: the converter bounds are used as they are.
                    var cachedRect = _mainShapefileConverter.GetWorldBounds(true);
                    _mapView.WorldRect = cachedRect;
                    _choroplethSeries.ItemsSource = MainShapeRecords;
                    if(_showReferenceShapes)
                    {
                        _referenceSeries.ItemsSource = ReferenceShapeRecords;
                    }
                }

                AdjustMarkersAndAddSeries();
                UpdateShapeLabels();

                // Marker maps show the legend only when at least one marker fell inside the world
                // rectangle.
                if (!IsChoropleth)
                {
                    SetLegendLayerVisibility(!_hasNoData);
                    _mapView.UseWorldRectForZoomBounds = true;
                }
                _shiftPerformed = true;
                _mapView.RefreshCompleted += MapRefreshCompleted;

                _choroplethSeries.RenderSeries(false);
            }
        }

        /// <summary>
        /// Prepares the marker series once the world rectangle is known. Markers outside it are
        /// removed, value and radius ranges are gathered for the legend and sizing, and each
        /// context is split or coloured by colourization type before its series is queued. Queued
        /// series are added only when at least one marker remains.
        /// </summary>
        private void AdjustMarkersAndAddSeries()
        {
            if (IsChoropleth)
            {
                return;
            }

            var snapshot = (MapSnapshot)_lastSnapshot;

            var keys = NativeDictionaryUtility.GetKeys(_seriesContextDictionary);
            var hasMarkersInBounds = false;

            // Used to update purely for legend display. Marker data use is separate from here on out.
            var valueRange = new MinMaxRange(Double.MaxValue, Double.MinValue);
            var radiusRange = new MinMaxRange(Double.MaxValue, Double.MinValue);
            for (var i = 0; i < keys.Count; i++)
            {
                SeriesContext context = (SeriesContext)_seriesContextDictionary[(string)keys[i]];

                // The highlight context needs no range or colour work and is queued at once.
                if (context.IsHighlight)
                {
                    AddSeriesNative(context);
                    continue;
                }

                // Only symbol and proportional contexts are processed here; every other type is
                // skipped.
                if (context.Type != MapSeriesType.Symbol &&
                    context.Type != MapSeriesType.ProportionalSymbol)
                {
                    continue;
                }

                var markers = context.DataSource;
                var j = 0;
                var isValueSizeRange = snapshot.colorizationType == MapColorizationType.ConditionalFormatting || snapshot.colorizationType == MapColorizationType.RangeOfValues;
                var isProportional = context.Type == MapSeriesType.ProportionalSymbol;
                var categoryDictionary = snapshot.colorizationType == MapColorizationType.CategoryGrouping ?
                                            new Dictionary<string, SeriesContext>() : null;
                var catCounter = 0;
                // j advances only for kept markers, because removing a marker moves the next one
                // into slot j.
                while (j < markers.Count)
                {
                    var marker = (MapMarker)markers[j];
                    if (offsetX != 0)
                    {
                        marker.LongitudeOffset = offsetX;
                    }

                    var pt = new Point(marker.ShiftedLongitude, marker.Latitude);
                    if (_mapView.WorldRect.Contains(pt))
                    {
                        j++;
                        if (isProportional && !Double.IsNaN(marker.Radius))
                        {
                            radiusRange.Max = Math.Max(radiusRange.Max, marker.Radius);
                            radiusRange.Min = Math.Min(radiusRange.Min, marker.Radius);
                        }

                        if (isValueSizeRange && !Double.IsNaN(marker.MarkerValue))
                        {
                            valueRange.Max = Math.Max(valueRange.Max, marker.MarkerValue);
                            valueRange.Min = Math.Min(valueRange.Min, marker.MarkerValue);
                        }
                        else if (categoryDictionary != null)
                        {
                            // Each distinct formatted value gets its own context, named after the
                            // parent plus a counter. The counter picks the colour modulo the
                            // palette size, so the sixth category with five colours reuses colour
                            // 0.
                            if (!(categoryDictionary.ContainsKey(marker.ValueFormatted)))
                            {
                                SeriesContext categoryContext = new SeriesContext(context.Name + "_" + catCounter.ToString(), context.Type);
                                categoryDictionary[marker.ValueFormatted] = categoryContext;
                                categoryContext.SeriesIndex = catCounter;
                                catCounter++;
                            }

                            var cc = categoryDictionary[marker.ValueFormatted];
                            cc.DataSource.Add(marker);
                            marker.ColorIndex = cc.SeriesIndex % snapshot.colors.Length;
                            marker.SeriesName = cc.Name;
                        }
                    }
                    else
                    {
                        markers.Remove(marker);
                    }
                }

                // Values and radii from the last context processed overwrite the snapshot ranges.
                hasMarkersInBounds = hasMarkersInBounds || (markers.Count > 0);
                if (isProportional)
                {
                    snapshot.minRadiusValue = radiusRange.Min;
                    snapshot.maxRadiusValue = radiusRange.Max;
                }

                if (isValueSizeRange)
                {
                    snapshot.minValue = valueRange.Min;
                    snapshot.maxValue = valueRange.Max;
                    if (snapshot.colorizationType == MapColorizationType.RangeOfValues ||
                        snapshot.colorizationType == MapColorizationType.Interpolation)
                    {
                        // When every value is equal, a single legend item at the middle shade
                        // stands in for the range.
                        if (valueRange.Min == valueRange.Max)
                        {
                            snapshot.CalculateMinMaxValueStrings();
                            snapshot.AddLegendItem(snapshot.minValueText, MapSnapshot.GetNumberOfShades() / 2, true, true);
                        }
                    }
                }

                switch (snapshot.colorizationType)
                {
                    // The category contexts are queued, given legend items and registered, and
                    // they replace their parent in the dictionary.
                    case MapColorizationType.CategoryGrouping:
                        foreach (string k in categoryDictionary.Keys)
                        {
                            SeriesContext cc = categoryDictionary[k];
                            AddSeriesNative(cc);
                            AddLegendItem(k, cc.SeriesIndex, true);
                            _seriesContextDictionary[cc.Name] = cc;
                        }
                        _seriesContextDictionary.Remove(context.Name);
                        break;
                    case MapColorizationType.ConditionalFormatting:
                        // Bands are labelled from the top: band 0 reads '≥ value', the last band
                        // '< Bands[1] value', and the middle bands 'value-previous value', as
                        // percentages or formatted numbers depending on the first band's type. max
                        // steps down to each band's resolved minimum.
                        var numBands = _conditionalSpec.Bands.Count;
                        var max = valueRange.Max;
                        var labelArray = new CPList(numBands);
                        for (var band = 0; band < numBands; band++)
                        {
                            var geoBand = _conditionalSpec.Bands[band];
                            var minMax = DataTableResultHelper.ResolveRangeForBand(geoBand, new MinMaxRange(valueRange.Min, max), valueRange);

                            var label = "";
                            if (_conditionalSpec.Bands[0].Type == DashboardBandType.Percentage)
                            {
                                if (band == numBands - 1)
                                {
                                    label = string.Format("<{0}%", _conditionalSpec.Bands[1].Value);
                                }
                                else if (band == 0)
                                {
                                    label = string.Format("≥{0}%", geoBand.Value);
                                }
                                else
                                {
                                    label = string.Format("{0}%-{1}%", _conditionalSpec.Bands[band].Value, _conditionalSpec.Bands[band - 1].Value);
                                }
                            }
                            else
                            {
                                if (band == numBands - 1)
                                {
                                    label = string.Format("<{0}",
                                            ChartsUtility.LabelForValue(NativeDataLayerUtility.ToDouble(_conditionalSpec.Bands[1].Value),
                                                                        CPMKFormattingType.Numeric,
                                                                        snapshot.valueNegativeNumberMode,
                                                                        snapshot.valueFormatType,
                                                                        snapshot.valueDecimalDigits,
                                                                        snapshot.valueUseGroupingSeperator,
                                                                        snapshot.valueCurrencySymbol,
                                                                        snapshot.valueFormatLocale));
                                }
                                else if (band == 0)
                                {
                                    label = string.Format("≥{0}",
                                            ChartsUtility.LabelForValue(NativeDataLayerUtility.ToDouble(geoBand.Value),
                                                                        CPMKFormattingType.Numeric,
                                                                        snapshot.valueNegativeNumberMode,
                                                                        snapshot.valueFormatType,
                                                                        snapshot.valueDecimalDigits,
                                                                        snapshot.valueUseGroupingSeperator,
                                                                        snapshot.valueCurrencySymbol,
                                                                        snapshot.valueFormatLocale));
                                }
                                else
                                {
                                    label = string.Format("{0}-{1}",
                                            ChartsUtility.LabelForValue(NativeDataLayerUtility.ToDouble(_conditionalSpec.Bands[band].Value),
                                                                        CPMKFormattingType.Numeric,
                                                                        snapshot.valueNegativeNumberMode,
                                                                        snapshot.valueFormatType,
                                                                        snapshot.valueDecimalDigits,
                                                                        snapshot.valueUseGroupingSeperator,
                                                                        snapshot.valueCurrencySymbol,
                                                                        snapshot.valueFormatLocale),
                                            ChartsUtility.LabelForValue(NativeDataLayerUtility.ToDouble(_conditionalSpec.Bands[band - 1].Value),
                                                                        CPMKFormattingType.Numeric,
                                                                        snapshot.valueNegativeNumberMode,
                                                                        snapshot.valueFormatType,
                                                                        snapshot.valueDecimalDigits,
                                                                        snapshot.valueUseGroupingSeperator,
                                                                        snapshot.valueCurrencySymbol,
                                                                        snapshot.valueFormatLocale));
                                }
                            }

                            labelArray.Add(label);
                            max = minMax.Min;
                        }

                        // Legend items are added starting with the last band.
                        for (int k = numBands - 1; k >= 0; k--)
                        {
                            AddLegendItem((string)labelArray[k], k, true);
                        }
                        CPList geoBands = DataTableResultHelper.GetConditionalBandList(_conditionalSpec.Bands);
                        // A marker's colour index is the position of its band in the band list.
                        for (var idx = 0; idx < context.DataSource.Count; idx++)
                        {
                            MapMarker marker = (MapMarker)context.DataSource[idx];
                            var geoBand = DataTableResultHelper.FindBandInList(geoBands, marker.MarkerValue, valueRange);
                            marker.ColorIndex = geoBands.IndexOf(geoBand);
                        }
                        AddSeriesNative(context);
                        break;
                    case MapColorizationType.RangeOfValues:
                        var numShades = MapSnapshot.GetNumberOfShades();
                        // The range min..max is split into equal shades. With min 0, max 100 and 5
                        // shades, each shade is 20 wide: value 30 gets shade 1, and 100 gives
                        // floor(5), capped to 4. When min equals max, every marker takes the
                        // middle shade.
                        var isValidRange = valueRange.Min != valueRange.Max;
                        for (var idx = 0; idx < context.DataSource.Count; idx++)
                        {
                            MapMarker marker = (MapMarker)context.DataSource[idx];
                            if (isValidRange)
                            {
                                var shadeDiff = ((valueRange.Max - valueRange.Min) / numShades);
                                marker.ColorIndex = (int)Math.Min(Math.Floor((marker.MarkerValue - valueRange.Min) / shadeDiff), numShades - 1);
                            }
                            else
                            {
                                marker.ColorIndex = numShades / 2;
                            }
                        }
                        AddSeriesNative(context);
                        break;
                    case MapColorizationType.Single:
                        AddSeriesNative(context);
                        break;
                }
            }

            // Flags no data when every marker lay outside the world rectangle; this also drives
            // the error display and UpdateShapeLabels.
            _hasNoData = !hasMarkersInBounds;
            SetErrorVisibility(hasMarkersInBounds, false);

            if (!hasMarkersInBounds)
            {
                return;
            }

            // Recomputes the legend size and triggers a size change so the map is laid out below
            // the legend.
            snapshot.CalculateLegendSizeInfo();
            TriggerSizeChanged();

            foreach (var series in _pendingSeries)
            {
                _mapView.Series.Add(series);
            }
            _pendingSeries.Clear();
        }

        /// <summary>
        /// Ignores completions from converters that have been replaced; the converter itself serves
        /// as the record list. Whichever import finishes second triggers ShiftShapes, since it
        /// checks both flags.
        /// </summary>
        private void OnShapesImportedReferenceSeries(object sender, AsyncCompletedEventArgs e)
        {
            if (_referenceShapefileConverter != sender)
            {
                return;
            }

            ReferenceShapeRecords = sender as IList<ShapefileRecord>;
            _referencesShapesReady = true;
            if (!_shiftPerformed)
            {
                ShiftShapes();
            }
        }

        /// <summary>
        /// When data is mapped (the style selector is set), scans the records twice. The first pass
        /// marks legend items as used and finds the value range; the second writes the Fill,
        /// FillLightened1, FillLightened2 and Stroke fields that the selector reads. Without values
        /// it only marks the import as finished.
        /// </summary>
        private void OnShapesImportedMainSeries(object sender, AsyncCompletedEventArgs e)
        {
            if (_mainShapefileConverter != sender)
            {
                return;
            }

            MainShapeRecords = sender as IList<ShapefileRecord>;
            if (_choroplethSeries.ShapeStyleSelector != null && MainShapeRecords.Count > 0)
            {
                // Fills the data source's example location text from the largest shape once the
                // localization file is available.
                var localizationInfo = MapFileDataStore.Instance.GetLocalizationInfo("en", _dataLocale);
                localizationInfo.WhenLocalFileAvailable(new ExecutionBlock(delegate { _dataSource.SetLocationTooltipExampleText(GetShapeNameExample(localizationInfo), _dataLocale); }));
            }

            if (_choroplethSeries.ShapeStyleSelector != null)
            {
                var snapshot = (MapSnapshot)_lastSnapshot;
                var hasValidMapping = false;

                var minValueAcrossShapes = Double.MaxValue;
                var maxValueAcrossShapes = Double.MinValue;

                // For the USA States region with mappings, the match fields are rebuilt from how
                // the data matches these records.
                if (_dataSource.Id == "USA States" &&_mappingCache != null)
                {
                    _dataSource.MatchFields.Clear();
                    ArrayUtility.AddToCPReadOnlyList(_dataSource.MatchFields, MapUtilities.GetShapeRecordCriteria(_mappingCache, ConvertMainShapeRecordsToList(MainShapeRecords)));
                }
                
                for (var i = 0; i < MainShapeRecords.Count; i++)
                {
                    // GetShapeInfo may set _cachedKey during this first pass, and the second pass
                    // benefits from it.
                    ShapeMapping info = GetShapeInfo(MainShapeRecords[i]);
                    if (info != null)
                    {
                        if (info is NoDataShapeMapping)
                        {
                            snapshot.noDataItem.IncludedInVisualization = true;
                        }
                        else if (info.PrimaryColumnIndex == -2)
                        {
                            snapshot.tieDataItem.IncludedInVisualization = true;
                        }

                        if (!Double.IsNaN(info.ShapeValue))
                        {
                            minValueAcrossShapes = Math.Min(minValueAcrossShapes, info.ShapeValue);
                            maxValueAcrossShapes = Math.Max(maxValueAcrossShapes, info.ShapeValue);
                        }

                        if (snapshot.colorizationType != MapColorizationType.RangeOfValues &&
                            snapshot.colorizationType != MapColorizationType.Interpolation)
                        {
                            // Outside range colourings, every value column whose cell in the
                            // shape's row is non-null is marked as present in the legend.
                            int rowIndex = info.RowIndex;
                            if (rowIndex >= 0)
                            {
                                for (var j = 0; j < _valueColumnCount; j++)
                                {
                                    if (_table.GetCell(rowIndex, _valueStartIndex + j).Value != null)
                                    {
                                        ((MapLegendItemData)snapshot.legendItems[j]).IncludedInVisualization = true;
                                    }
                                }
                            }
                        }
                    }
                }

                // We care about Infinity too
                var hasValidValueRange = maxValueAcrossShapes >= minValueAcrossShapes;
                // Initial bounds of MaxValue/MinValue are never replaced when every shape value is
                // NaN, so the range stays invalid and the snapshot keeps its values.
                if (hasValidValueRange)
                {
                    snapshot.minValue = minValueAcrossShapes;
                    snapshot.maxValue = maxValueAcrossShapes;
                    if (minValueAcrossShapes == maxValueAcrossShapes)
                    {
                        if (snapshot.colorizationType == MapColorizationType.RangeOfValues ||
                            snapshot.colorizationType == MapColorizationType.Interpolation)
                        {
                            snapshot.CalculateMinMaxValueStrings();
                            snapshot.AddLegendItem(snapshot.minValueText, MapSnapshot.GetNumberOfShades() / 2, true, true);
                        }
                    }
                    snapshot.CalculateLegendSizeInfo();
                }

                for (var i = 0; i < MainShapeRecords.Count; i++)
                {
                    var shape = MainShapeRecords[i];
                    var shapeMapping = GetShapeInfo(shape);
                    if (shapeMapping != null)
                    {
                        if (!(shapeMapping is NoDataShapeMapping))
                        {
                            hasValidMapping = true;
                        }

                        shapeMapping.AssignFillColor(GetFill(snapshot, shapeMapping));

                        ShapeRecordUtils.SetField(shape, @"Fill", shapeMapping.ShapeFill);
                        ShapeRecordUtils.SetField(shape, @"FillLightened1", shapeMapping.ShapeFillLighten1);
                        ShapeRecordUtils.SetField(shape, @"FillLightened2", shapeMapping.ShapeFillLighten2);
                        ShapeRecordUtils.SetField(shape, @"Stroke", shapeMapping.Stroke);
                    }
                }

                // The error state shows only when value columns exist but no shape matched the
                // data.
                SetErrorVisibility(_valueStartIndex < 0 || hasValidMapping, false);

                if (_valueStartIndex < 0 || !hasValidMapping)
                {
                    AssignNoValuesStyle(_choroplethSeries);
                }

                if (hasValidValueRange)
                {
                    // The legend canvas is re-rendered only when a value range was found.
                    canvas.RenderSnapshot(true, snapshot);
                }
            }

            _mainShapesReady = true;
            if (!_shiftPerformed)
            {
                ShiftShapes();
            }
        }

        /// <summary>
        /// Copies each record's non-null fields into a dictionary so the mapping utility can
        /// inspect them.
        /// </summary>
        private CPList ConvertMainShapeRecordsToList(IList<ShapefileRecord> shapeRecords)
        {
            var recs = new CPList();

            var shapeRecordsCount = shapeRecords.Count;
            for (var i = 0; i < shapeRecordsCount; i++)
            {
                var shapeRec = shapeRecords[i];
                var rec = new CPDictionary();

                var shapeRecFieldsCount = shapeRec.FieldsNames.Count;
                for (var k = 0; k < shapeRecFieldsCount; k++)
                {
                    string fieldName = shapeRec.FieldsNames[k];
                    var value = shapeRec.GetFieldValue(fieldName);
                    if (value != null)
                    {
                        rec[fieldName] = value;
                    }
                }

                recs.Add(rec);
            }
            
            return recs;
        }

        /// <summary>
        /// Builds labels for choropleth shapes when labels are enabled, data is present and the
        /// region allows them; otherwise any existing labels are emptied. Label text follows the
        /// label style, the position defaults to the centre of the largest part, and each record
        /// gets either a leader line or an inside colour.
        /// </summary>
        private void UpdateShapeLabels()
        {
            var snapshot = (MapSnapshot)_lastSnapshot;
            if (_labelVisibility == ChoroplethLabelVisibility.None ||
                _hasNoData ||
                MainShapeRecords == null || MainShapeRecords.Count == 0 ||
                _dataSource == null ||
                !_dataSource.CanShowLabels)
            {
                if (_labelSeries != null)
                {
                    _labelSeries.ItemsSource = null;
                }
                if (_labelLineSeries != null)
                {
                    _labelLineSeries.ItemsSource = null;
                }

                return;
            }

            LabelShapeRecords = new List<ShapefileRecord>();

            ShapeRecordUtils.AddField(MainShapeRecords, "Label", "");
            ShapeRecordUtils.AddField(MainShapeRecords, "LabelFontSize", CurrentTheme.FontSizeSecondary.ToString());

            string labelField = _dataSource.LabelField;
            if (CPStringUtility.IsNullOrEmpty(labelField))
            {
                labelField = "Name";
            }

            string labelAbbreviationField = _dataSource.LabelAbbreviationField;
            if (CPStringUtility.IsNullOrEmpty(labelAbbreviationField))
            {
                labelAbbreviationField = "Code";
            }
            

            for (int i = 0; i < MainShapeRecords.Count; i++)
            {
                var record = MainShapeRecords[i];

                if (_styleSelector != null)
                {
                    var formattedValue = GetFormattedValueForShape(record);
                    // With visibility All, every shape gets a label; otherwise only shapes that
                    // have a formatted value.
                    if (_labelVisibility == ChoroplethLabelVisibility.All || !CPStringUtility.IsNullOrEmpty(formattedValue))
                    {
                        switch (_labelStyle)
                        {
                            case ChoroplethLabelStyle.MapColors:
                                record.Fields["Label"] = GetPrimaryColumnLabelForShape(record);
                                break;
                            case ChoroplethLabelStyle.FullName:
                                var fullName = ShapeRecordUtils.GetFieldValue(record, labelField);
                                if (!CPStringUtility.IsNullOrEmpty(fullName))
                                {
                                    record.Fields["Label"] = MapFileDataStore.GetLocalizedText(fullName);
                                }
                                else
                                {
                                    record.Fields["Label"] = MapFileDataStore.GetLocalizedText(ShapeRecordUtils.GetFieldValue(record, labelAbbreviationField));
                                }
                                break;
                            case ChoroplethLabelStyle.Values:
                                record.Fields["Label"] = formattedValue;
                                break;
                            default:
                                record.Fields["Label"] = MapFileDataStore.GetLocalizedText(ShapeRecordUtils.GetFieldValue(record, labelAbbreviationField));
                                break;
                        }

                        // Missing label coordinates are filled with the centre of the bounds of
                        // the shape's largest part.
                        if (CPStringUtility.IsNullOrEmpty(ShapeRecordUtils.GetFieldValue(record, "CodePosX")) ||
                            CPStringUtility.IsNullOrEmpty(ShapeRecordUtils.GetFieldValue(record, "CodePosY")))
                        {
                            var labelCenter = ShapeUtils.GetBoundsCenter(ShapeUtils.GetPointsBounds(ShapeUtils.GetShapeWithBiggestSize(record.Points)));
                            ShapeRecordUtils.SetField(record, "CodePosX", labelCenter.X);
                            ShapeRecordUtils.SetField(record, "CodePosY", labelCenter.Y);
                        }

                        LabelShapeRecords.Add(record);
                    }
                }

                var markerLinePoints = ShapeRecordUtils.GetLabelLine(record);
                ShapeRecordUtils.SetField(record, "MarkerLinePoints", markerLinePoints);
                // With no leader line the label sits inside the shape and uses the mapping's label
                // colour, falling back to the crosshair background colour. Otherwise it is white
                // or near-black, whichever contrasts with that background.
                if (markerLinePoints.Count == 0)
                {
                    ShapeRecordUtils.SetField(record, "MarkerInside", true);
                    ShapeMapping shapeMapping = GetShapeInfo(record);
                    Color color = (shapeMapping != null) ? ColorUtil.FromHex(shapeMapping.LabelColor) : NativeColorUtility.ConvertIntToNativeColor(snapshot.crosshairsAnnotationBackColor);
                    ShapeRecordUtils.SetField(record, "MarkerColor", new SolidColorBrush(color));
                }
                else
                {
                    ShapeRecordUtils.SetField(record, "MarkerInside", false);
                    Color color = ColorUtility.IsDarkColor(snapshot.crosshairsAnnotationBackColor) ? ColorUtil.FromHex("#FFFFFF") : ColorUtil.FromHex("#222222");
                    ShapeRecordUtils.SetField(record, "MarkerColor", new SolidColorBrush(color));
                }
            }

            _labelLineSeries.ShapeMemberPath = "Fields[MarkerLinePoints]";
            _labelLineSeries.ItemsSource = LabelShapeRecords;

            _labelSeries.MarkerTemplate = LabelTemplate;
            _labelSeries.ItemsSource = LabelShapeRecords;
            _labelSeries.LongitudeMemberPath = "Fields[CodePosX]";
            _labelSeries.LatitudeMemberPath = "Fields[CodePosY]";

            _mapView.Series.Add(_labelLineSeries);
            _mapView.Series.Add(_labelSeries);
        }


        /// <summary>
        /// Builds an example such as " (&lt;for example&gt; 'Name' &lt;or&gt; 'Code' &lt;or&gt;
        /// 'Long name')" from the largest shape. Code and long name are added only when they are
        /// non-empty and differ from the earlier parts. County regions use NameFull and omit the
        /// code. Names are localized when a lookup exists; an empty string is returned when there
        /// is no shape.
        /// </summary>
        private string GetShapeNameExample(MapLocalizationFileInfo localizationInfo)
        {
            var shape = ShapeRecordUtils.GetLargestShape(MainShapeRecords);
            if (shape == null)
            {
                return "";
            }
            string name = ShapeRecordUtils.GetFieldValue(shape, "Name");
            string code = _dataSource.LocationDataType == "County" ? null : ShapeRecordUtils.GetFieldValue(shape, "Code");
            string longName = ShapeRecordUtils.GetFieldValue(shape, _dataSource.LocationDataType == "County" ? "NameFull" : "NameAbbr");

            if (localizationInfo.Lookup != null)
            {
                string shapeName = " (" + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForExample) + " " + "'" + localizationInfo.GetLocalizedText(name) + "'";
                if (code != name && !CPStringUtility.IsNullOrEmpty(code))
                {
                    shapeName = shapeName + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OrLower) + " " + "'" + localizationInfo.GetLocalizedText(code) + "'";
                }
                if (longName != name && longName != code && !CPStringUtility.IsNullOrEmpty(longName))
                {
                    shapeName = shapeName + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OrLower) + " " + "'" + localizationInfo.GetLocalizedText(longName) + "'";
                }
                shapeName = shapeName + ")";

                return shapeName;
            }
            else
            {
                string shapeName = " (" + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForExample) + " " + "'" + name + "'";
                if (code != name && !CPStringUtility.IsNullOrEmpty(code))
                {
                    shapeName = shapeName + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OrLower) + " " + "'" + code + "'";
                }
                if (longName != name && longName != code && !CPStringUtility.IsNullOrEmpty(longName))
                {
                    shapeName = shapeName + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OrLower) + " " + "'" + longName + "'";
                }
                shapeName = shapeName + ")";

                return shapeName;
            }
        }

        /// <summary>
        /// Builds tooltip items for screen point x, y, where y includes the legend band above the
        /// map.
        /// </summary>
        public CPList GetItemsAtPoint(float x, float y, bool isClick)
        {
            var list = new CPList();
            var snapshot = (MapSnapshot)_lastSnapshot;

            // A choropleth with no data has no legend band, so no offset applies.
            var legendOffset = IsChoropleth && _hasNoData ? 0f : snapshot.legendTopOffset;

            if (IsChoropleth)
            {
                if (y >= legendOffset && _choroplethSeries != null)
                {
                    var point = new Point(x, y - legendOffset);

                    // The hover is simulated at the point relative to the map, and the code then
                    // reads the _lastEnteredShape* fields.
                    _choroplethSeries.SimulateHover(point);

                    if (!CPStringUtility.IsNullOrEmpty(_lastEnteredShapeName))
                    {
                        var id = _lastEnteredShapeKey;
                        // A shape without data gives one title-only item with a NaN value and both
                        // indexes at −1.
                        if (!NativeDictionaryUtility.ContainsKey(_mappingCache, id))
                        {
                            TooltipItem item = new TooltipItem();

                            var bounds = _lastEnteredShapeBounds;
                            var bottomLeft = _mapView.GetPixelPoint(bounds.BottomLeft);
                            var topRight = _mapView.GetPixelPoint(bounds.TopRight);

                            // The shape's geographic corners are converted to pixels, and the
                            // legend offset is added back to Y.
                            item.bounds = new NativeRect((float)bottomLeft.X, (float)bottomLeft.Y + legendOffset, (float)(topRight.X - bottomLeft.X), (float)(topRight.Y - bottomLeft.Y));

                            item.title = _lastEnteredShapeName;
                            item.value = Double.NaN;

                            item.index = -1;
                            item.seriesIndex = -1;

                            list.Add(item);
                        }
                        else
                        {
                            var shapeMapping = ((ShapeMapping)_mappingCache[id]);

                            int rowIndex = shapeMapping.RowIndex;
                            // One item per non-null value column: a single column is titled with
                            // the shape name, several columns with their column labels.
                            for (var i = 0; i < _valueColumnCount; i++)
                            {
                                var value = _table.GetValue(rowIndex, _valueStartIndex + i);
                                if (value != null)
                                {
                                    TooltipItem item = new TooltipItem();

                                    var bounds = _lastEnteredShapeBounds;
                                    var bottomLeft = _mapView.GetPixelPoint(bounds.BottomLeft);
                                    var topRight = _mapView.GetPixelPoint(bounds.TopRight);

                                    item.bounds = new NativeRect((float)bottomLeft.X, (float)bottomLeft.Y + legendOffset, (float)(topRight.X - bottomLeft.X), (float)(topRight.Y - bottomLeft.Y));

                                    item.title = (_valueColumnCount == 1) ? _lastEnteredShapeName : _table.GetColumn(_valueStartIndex + i).Label;
                                    item.value = (double)value;

                                    item.index = rowIndex;
                                    item.seriesIndex = _valueStartIndex + i;

                                    list.Add(item);
                                }
                            }
                        }
                    }
                }
            }
            else
            {                
                // Marker maps report only the currently highlighted marker.
                var marker = _highlightItem;
                
                if (marker != null)
                {
                    bool isBackgroundContentNull = _mapView.BackgroundContent == null; 
                    var highlightSeries = _mapView.Series[marker.SeriesName];

                    // Untitled markers are labelled by their latitude and longitude.
                    var label = CPStringUtility.IsNullOrEmpty(marker.Title) ? string.Format("{0}, {1}", marker.Latitude, marker.Longitude) : marker.Title;
                    // Markers sit at ShiftedLongitude over shapes and at the true Longitude over
                    // imagery, matching the coordinates currently drawn.
                    var point = _mapView.GetPixelPoint(new Point(isBackgroundContentNull ? marker.ShiftedLongitude : marker.Longitude, marker.Latitude));

                    var size = GetMarkerSize(marker.Radius);
                    // The bounds are a square of the marker's size centred on it; the size is NaN
                    // when no size scale exists.
                    var bounds = new NativeRect((float)(point.X - (size/2)), (float)(point.Y + snapshot.legendTopOffset - (size/2)), (float)size, (float)size);

                    var hasValueLabel = !CPStringUtility.IsNullOrEmpty(marker.ValueFormatted);
                    var hasSpecialRadiusLabel = !Double.IsNaN(marker.Radius);

                    // Without a value or radius, a single title-only item is returned.
                    if (!hasValueLabel && !hasSpecialRadiusLabel)
                    {
                        var item = new TooltipItem();
                        item.title = label;
                        item.bounds = bounds;
                        item.seriesIndex = marker.ColorIndex;
                        item.index = marker.RowIndex;

                        list.Add(item);
                    }
                    else
                    {
                        if (hasValueLabel)
                        {
                            var item = new TooltipItem();
                            item.title = label;
                            item.valueLabel = marker.ValueLabel;
                            item.valueFormatted = marker.ValueFormatted;

                            // The item colour follows the colourization: the first colour, the
                            // palette entry by colour index, or the shade at the colour index.
                            switch (snapshot.colorizationType)
                            {
                                case MapColorizationType.Single:
                                    item.color = snapshot.colors[0];
                                    break;
                                case MapColorizationType.CategoryGrouping:
                                case MapColorizationType.ConditionalFormatting:
                                    item.color = snapshot.colors[marker.ColorIndex % snapshot.colors.Length];
                                    item.seriesIndex = marker.ColorIndex;
                                    break;
                                case MapColorizationType.RangeOfValues:
                                    int[] colorArray = MapUtilities.GetColorShades(snapshot.colors[0], MapSnapshot.GetNumberOfShades());
                                    item.color = colorArray[marker.ColorIndex];
                                    break;
                            }

                            item.bounds = bounds;
                            item.index = marker.RowIndex;

                            list.Add(item);
                        }

                        // A separate radius item is added only when the radius differs from the
                        // value.
                        if (hasSpecialRadiusLabel && !marker.ValueAndRadiusAreSame)
                        {
                            var item = new TooltipItem();
                            item.title = label;
                            item.valueLabel = marker.RadiusLabel;
                            item.value = marker.Radius;
                            item.valueFormatted = marker.RadiusFormatted;
                            item.bounds = bounds;
                            item.index = marker.RowIndex;
                            item.seriesIndex = marker.ColorIndex;

                            list.Add(item);
                        }
                    }   
                }
            }

            return list;
        }

        /// <summary>
        /// Tells the style selector which shape is focused and how. The key is cleared when the
        /// shape is neither hovered nor selected, and the series is redrawn only when something
        /// changed.
        /// </summary>
        public void UpdateFocusedRecord(bool isHovered, bool isSelected)
        {
            if (_styleSelector != null)
            {
                string key = _lastEnteredShapeKey;
                if (!isHovered && !isSelected)
                {
                    key = null;
                }

                var shouldRedraw = key != _styleSelector.FocusedShapefileRecordName ||
                    _styleSelector.IsShapeSelected != isSelected ||
                    _styleSelector.IsShapeHovered != isHovered;

                _styleSelector.IsShapeHovered = isHovered;
                _styleSelector.IsShapeSelected = isSelected;
                _styleSelector.FocusedShapefileRecordName = key;
                _styleSelector.FieldName = _cachedKey;

                if (shouldRedraw)
                {
                    RedrawSeries();
                }
            }
        }

        /// <summary>
        /// Forgets the recorded shape and redraws only when the selector reports that it had a
        /// focused record.
        /// </summary>
        public void ClearFocusedShape()
        {
            _lastEnteredShapeName = null;
            _lastEnteredShapeKey = null;
            if (_styleSelector != null && _styleSelector.ClearFocusedRecord())
            {
                RedrawSeries();
            }
        }

        /// <summary>
        /// Empties the highlight series and forgets the highlighted marker.
        /// </summary>
        public void ClearHighlight()
        {
            _highlightItem = null;
            if (_highlightSeries != null)
            {
                ((ObservableCollection<MapMarker>)_highlightSeries.ItemsSource).Clear();
            }
        }

        private void RedrawSeries()
        {
            _choroplethSeries.RenderSeries(false);
        }

        /// <summary>
        /// Converts a geographic rectangle to a 0..1 zoom window using the axes at full view,
        /// padded by paddingInPixels on each side and clipped to 0..1. A rectangle entirely outside
        /// the view falls back to the full view. geoRect.Bottom gives the top pixel edge and
        /// geoRect.Top the bottom one.
        /// </summary>
        private Rect GetZoomFromGeographic(Rect geoRect, double paddingInPixels)
        {
            var oldRect = new Rect(0, 0, 1, 1);
            var xAxis = _mapView.XAxis;
            var yAxis = _mapView.YAxis;
            var viewportRect = _mapView.ViewportRect;
            var effectiveViewport = _mapView.EffectiveViewport;

            var paramsX = new ScalerParams(oldRect, viewportRect, xAxis.IsInverted);
            paramsX.EffectiveViewportRect = effectiveViewport;

            var paramsY = new ScalerParams(oldRect, viewportRect, yAxis.IsInverted);
            paramsY.EffectiveViewportRect = effectiveViewport;

            var left = xAxis.GetScaledValue(geoRect.Left, paramsX);
            var right = xAxis.GetScaledValue(geoRect.Right, paramsX);

            var bottom = yAxis.GetScaledValue(geoRect.Top, paramsY);
            var top = yAxis.GetScaledValue(geoRect.Bottom, paramsY);

            var x = (left - paddingInPixels) / viewportRect.Width;
            var y = (top - paddingInPixels) / viewportRect.Height;
            var width = (right - left + (paddingInPixels * 2)) / viewportRect.Width;
            var height = (bottom - top + paddingInPixels * 2) / viewportRect.Height;

            var zoomRect = new Rect(x, y, width, height);

            zoomRect.Intersect(oldRect);
            if (zoomRect.IsEmpty)
            {
                zoomRect = oldRect;
            }

            return zoomRect;
        }

        /// <summary>
        /// Finds the data mapping for a shape record. The cached key is tried first, then each
        /// match field, or a default field list when none is set; values are upper-cased before
        /// lookup. Unmatched records, and matches whose value is NaN, return the shared no-data
        /// mapping. Returns null only when there are no mappings.
        /// </summary>
        private ShapeMapping GetShapeInfo(ShapefileRecord record)
        {
            if (_mappingCache == null)
            {
                return null;
            }

            var hasCachedKey = !CPStringUtility.IsNullOrEmpty(_cachedKey);

            if (hasCachedKey)
            {
                var key = _cachedKey;
                if (record.FieldsNames.Contains(key))
                {
                    var mapValue = ((string)(object)record.Fields[key]).ToUpper();
                    if (NativeDictionaryUtility.ContainsKey(_mappingCache, mapValue))
                    {
                        var hit = (ShapeMapping)_mappingCache[mapValue];
                        if (Double.IsNaN(hit.ShapeValue))
                        {
                            return _noDataInfo;
                        }
                        return hit;
                    }
                }
            }

            CPList fieldsToSearch = _dataSource.MatchFields;
            if (fieldsToSearch == null || fieldsToSearch.Count == 0)
            {
                // Default fields searched when the data source names none.
                fieldsToSearch = new CPList() { "Code", "Name", "NameAbbr", "NameFull", "State", "Country", "Continent", "CountryIso", "RegionCode", "Region" };
            }

            for (int i = 0; i < fieldsToSearch.Count; i++)
            {
                var key = (string)fieldsToSearch[i];
                // The cached key was already tried above.
                if (_cachedKey == key)
                {
                    continue;
                }
                if (record.FieldsNames.Contains(key))
                {
                    var mapValue = ((string)(object)record.Fields[key]).ToUpper();
                    if (NativeDictionaryUtility.ContainsKey(_mappingCache, mapValue))
                    {
                        var hit = (ShapeMapping)_mappingCache[mapValue];

                        // When a different field matched and the cached field's value is missing
                        // from the cache, that value is added as an alias to the same mapping so
                        // the next lookup through the cached key succeeds. Otherwise this field
                        // becomes the cached key.
                        if (hasCachedKey && record.FieldsNames.Contains(_cachedKey) && !NativeDictionaryUtility.ContainsKey(_mappingCache, (string)record.Fields[_cachedKey]))
                        {
                            _mappingCache[(string)(object)record.Fields[_cachedKey]] = hit;
                        }
                        else
                        {
                            _cachedKey = key;
                        }
                        

                        if (Double.IsNaN(hit.ShapeValue))
                        {
                            return _noDataInfo;
                        }
                        return hit;
                    }
                }
            }
            return _noDataInfo;
        }

        /// <summary>
        /// Formats the shape's primary value with its column's number format, zero decimals and '$'
        /// when no currency symbol is set. Returns an empty string for unmapped shapes, shapes
        /// without a primary column and NaN values.
        /// </summary>
        private string GetFormattedValueForShape(ShapefileRecord record)
        {
            var shapeMapping = GetShapeInfo(record);
            if (shapeMapping != null)
            {
                var index = shapeMapping.PrimaryColumnIndex;
                if (index >= 0)
                {
                    var value = shapeMapping.ShapeValue;
                    if (!Double.IsNaN(value))
                    {
                        var col = _table.GetColumn(index);
                        var numberFormatSpec = DataTableResultHelper.ResolveNumberSpec(col);
                        var formatType = VisualizationHelper.ResolveFormattingType(numberFormatSpec.FormatType);
                        var currSymbol = numberFormatSpec.CurrencySymbol == null ? "$" : numberFormatSpec.CurrencySymbol;
                        var negativeMode = numberFormatSpec.NegativeFormat == DashboardNegativeFormatType.Parentheses ?
                                                              FormatSettingsNegativeNumberMode.LeftParens : FormatSettingsNegativeNumberMode.MinusSign;

                        return ChartsUtility.LabelForValue(value, 
                                                           CPMKFormattingType.Numeric, 
                                                           negativeMode, 
                                                           formatType, 
                                                           0, 
                                                           numberFormatSpec.ShowGroupingSeparator, 
                                                           currSymbol, 
                                                           numberFormatSpec.Locale);
                    }
                }
            }
            return "";
        }

        /// <summary>
        /// Label of the shape's primary column, or an empty string when there is none.
        /// </summary>
        private string GetPrimaryColumnLabelForShape(ShapefileRecord record)
        {
            var shapeMapping = GetShapeInfo(record);
            if (shapeMapping != null)
            {
                var index = shapeMapping.PrimaryColumnIndex;
                if (index >= 0)
                {
                    return _table.GetColumn(index).Label;
                }
            }
            return "";
        }

        /// <summary>
        /// Palette colour for a column index, as resolved by the snapshot.
        /// </summary>
        public int GetFill(int columnIndex)
        {
            var snapshot = (MapSnapshot)_lastSnapshot;
            return snapshot.GetColorForColumnIndex(columnIndex);
        }

        /// <summary>
        /// Picks a shape's fill by colourization type. NaN values take the no-data legend colour;
        /// unhandled cases fall back to the mapping's base colour.
        /// </summary>
        private int GetFill(MapSnapshot snapshot, ShapeMapping mapping)
        {
            var shapeValue = mapping.ShapeValue;
            var isNaN = Double.IsNaN(shapeValue);

            var colors = snapshot.colors;
            if (isNaN)
            {
                return snapshot.GetColorForLegendItem(snapshot.noDataItem);
            }

            switch (snapshot.colorizationType)
            {
                case MapColorizationType.Single:
                    return colors[0];
                case MapColorizationType.CategoryGrouping:
                    // Ties take the colour slot after the last value column, wrapping over the
                    // palette: 3 columns and 5 colours give colour 3.
                    if (mapping.IsTie())
                    {
                        return colors[_valueColumnCount % snapshot.colors.Length];
                    }
                    if (mapping.PrimaryColumnIndex >= 0)
                    {
                        // The column index is made relative to the first value column.
                        return snapshot.GetColorForColumnIndex(mapping.PrimaryColumnIndex - _valueStartIndex);
                    }
                    break;
                case MapColorizationType.RangeOfValues:
                    {
                        var numShades = MapSnapshot.GetNumberOfShades();
                        var minValue = snapshot.minValue;
                        var maxValue = snapshot.maxValue;
                        if (maxValue == minValue)
                        {
                            return colors[0];
                        }
                        int[] shaded = MapUtilities.GetColorShades(colors[0], numShades);

                        var value = mapping.ShapeValue;
                        var shadeDiff = ((maxValue - minValue) / numShades);

                        // With min 10, max 50 and 4 shades, each shade is 10 wide, so the value 35
                        // gives floor(2.5) = 2; the maximum value is capped to the last shade.
                        int index = (int)Math.Min(Math.Floor((value - minValue) / shadeDiff), numShades - 1);
                        return shaded[index];
                    }
                case MapColorizationType.Interpolation:
                    {
                        int sr = ColorUtility.getRed(colors[0]);
                        int sg = ColorUtility.getGreen(colors[0]);
                        int sb = ColorUtility.getBlue(colors[0]);
                        int er = ColorUtility.getRed(colors[1]);
                        int eg = ColorUtility.getGreen(colors[1]);
                        int eb = ColorUtility.getBlue(colors[1]);

                        var minValue = snapshot.minValue;
                        var maxValue = snapshot.maxValue;
                        // Equal min and max would divide by zero, so the first colour is used
                        // instead.
                        var percent = (maxValue == minValue) ? 0 : (mapping.ShapeValue - minValue) / (maxValue - minValue);
                        // Blends linearly from the first colour to the second: red (255,0,0) to
                        // blue (0,0,255) at 25% gives (191, 0, 64) after rounding.
                        var r = (int)Math.Round(sr + (er - sr) * percent);
                        var g = (int)Math.Round(sg + (eg - sg) * percent);
                        var b = (int)Math.Round(sb + (eb - sb) * percent);

                        return ColorUtility.CreateColor(r, g, b);
                    }
            }
            return mapping.BaseColor;
        }
        #endregion

        #region IChoroplethMap
        public void SetLabelVisibility(ChoroplethLabelVisibility visibility)
        {
            _labelVisibility = visibility;
        }

        public void SetLabelStyle(ChoroplethLabelStyle style)
        {
            _labelStyle = style;
        }

        public void SetMapColorBasedOn(ChoroplethMapColorType mapColorType)
        {
            _mapColorBasedOn = mapColorType;
        }

        public void SetDataLocale(string locale)
        {
            _dataLocale = locale;
        }

        public void SetAlwaysShowReferenceShapes(bool value)
        {
            _alwaysShowReferenceShapes = value;
        }

        public void SetConditionalSpec(ConditionalFormattingSpec spec)
        {
            _conditionalSpec = spec;
        }

        /// <summary>
        /// Returns the region for the hovered shape's drill-down value, or null when drill-down is
        /// unsupported or no value is recorded.
        /// </summary>
        public MapDataSourceInfo GetDrillDownDataSource()
        {
            if(_dataSource == null || !_dataSource.SupportsDrillDown)
            {
                return null;
            }
            if(!CPStringUtility.IsNullOrEmpty(_lastEnteredShapeDrillDownField))
            {
                return MapFileDataStore.Instance.GetInfo(_lastEnteredShapeDrillDownField);
            }
            return null;
        }

        public string GetDrillDownTitle()
        {
            return _lastEnteredShapeDrillDownField;
        }
        #endregion

        /// <summary>
        /// Applies the flat no-data look: reference shapes remain only when always-show is set,
        /// every shape gets the no-data fill and a faint stroke, the selector is removed, no data
        /// is flagged and hit testing is turned off, so no shape tooltips appear.
        /// </summary>
        public void AssignNoValuesStyle(GeographicShapeSeries shapeSeries)
        {
            var snapshot = (MapSnapshot)_lastSnapshot;
            if (_showReferenceShapes)
            {
                _showReferenceShapes = _alwaysShowReferenceShapes;
            }
            Style shapeStyle = new Style(typeof(System.Windows.Shapes.Path));
            shapeStyle.Setters.Add(new Setter(System.Windows.Shapes.Path.FillProperty, new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(snapshot.noDataColor))));
            shapeStyle.Setters.Add(new Setter(System.Windows.Shapes.Path.StrokeProperty, new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(ColorUtility.ApplyAlphaToColor(60, CurrentTheme.ForegroundColor.Color)))));
            shapeStyle.Setters.Add(new Setter(System.Windows.Shapes.Path.StrokeThicknessProperty, 0.3));
            shapeSeries.ShapeStyle = shapeStyle;
            shapeSeries.ShapeStyleSelector = null;
            _hasNoData = true;
            shapeSeries.IsHitTestVisible = false;
        }

        /// <summary>
        /// By default the legend is tied to the error state: hiding the error shows the legend.
        /// </summary>
        public virtual void SetErrorVisibility(bool hide, bool isMapNotFound)
        {
            SetLegendLayerVisibility(hide);
        }

        public virtual void SetLegendLayerVisibility(bool show)
        {
        }

        public virtual void AddLegendItem(string caption, int colorIndex, bool alwaysInclude)
        {
        }

        #region IValueMap
        /// <summary>
        /// Re-adds the map so it is the last subview, then installs the click action and the mouse
        /// handlers.
        /// </summary>
        public virtual void BringMapToFront(ExecutionBlock clickHandler)
        {
            // Puts map as the last thing added as a subview
            RemoveSubview(_mapView);
            AddSubview(_mapView);

            AddMapClicked(clickHandler);

            this.HookupTooltipEvents();
        }
        #endregion

        protected virtual void UpdateAdornments(double x, double y, bool isTouch)
        {
        }

        /// <summary>
        /// Item under the last left press; compared on release to detect a click and on leave to
        /// keep a clicked highlight.
        /// </summary>
        object _downItem;
        MapMarker _highlightItem;
        bool _isClick;

        /// <summary>
        /// Wires pointer handlers: moves refresh the adornments, and a press followed by a release
        /// on the same item counts as a click.
        /// </summary>
        internal void HookupTooltipEvents()
        {
            _mapView.MouseMove += delegate
            {
                UpdateAdornments(-1, -1, false);
            };
            // Presses on the map are marked handled so they go no further.
            _mapView.MouseDown += delegate (object s, MouseButtonEventArgs e)
            {
                e.Handled = true;
            };

            _mapView.SeriesMouseLeftButtonDown += delegate (object s, DataChartMouseButtonEventArgs e)
            {
                _downItem = e.Item;
                e.Handled = true;
            };

            _mapView.SeriesMouseLeftButtonUp += delegate (object s, DataChartMouseButtonEventArgs e)
            {
                // A release on the pressed item sets _isClick and runs the click action; any other
                // release clears the pressed item.
                if (e.Item == _downItem)
                {
                    _isClick = true;
                    MapClicked();
                    return;
                }
                else
                {
                    _downItem = null;
                    return;
                }
            };
        }
    }
}
