/*
 * Maps longitude and latitude onto a unit-square zoom window through two disabled numeric axes
 * that use spherical Mercator scalers, with a tile imagery layer drawn behind the series. A
 * WorldRect in degrees is padded to the tileset's aspect to give ActualWorldRect, and that rect
 * sets the axis ranges; geographic rects and points are converted to and from zoom-window and
 * pixel coordinates through those axes. CalculateActualWindowRect clamps, centers or wraps the
 * window against the tileset's unit-space rect, and writes WindowRect back when it had to move or
 * shrink it. PropertyUpdatedOverride reacts to property changes by name, keeping the cached
 * wrapping, tiling and coercion values and the imagery wiring in step. A zoom request to a
 * geographic rect is held as pending until both the viewport and the effective viewport are
 * non-empty.
 */
using System;
using Infragistics.Reveal.Controls.Charts;
using Infragistics.Reveal.Controls.Maps.AutomationPeers;
using Infragistics.Reveal.Windows;
using Infragistics.Reveal.Windows.Licensing;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Reveal.Themes;

namespace Infragistics.Reveal.Controls.Maps
{
    /// <summary>
    /// XamGeographicMap displays geographic and cartographic data to show business and geographic relationships, routes,
    /// distribution of resources, and to draw attention to locations. 
    /// </summary>
    /// <platform>WPF</platform>
    [LicenseProvider(typeof(UltraLicenseProvider))]
    [UltraLicense("XamGeographicMap", UltraLicenseAttribute.WpfProductType.UI)]
    [MainWidget("Map")]
    [WidgetModule("GeographicMap")]
    [WFWidget("UltraGeographicMap", IsLicensed = true)]
    
    public class XamGeographicMap : SeriesViewer, IMapRenderDeferralHandler
    {
        #region Zoomable Property
        /// <summary>
        /// Used both as the registered dependency property name and as a case label in
        /// PropertyUpdatedOverride, where a change refreshes the overview-plus-detail pane
        /// visibility.
        /// </summary>
        internal const string ZoomablePropertyName = "Zoomable";

        /// <summary>
        /// Identifies the Zoomable dependency property.
        /// </summary>
        /// <seealso cref="Zoomable"/>
        public static readonly DependencyProperty ZoomableProperty = DependencyProperty.Register(
                                                                        ZoomablePropertyName,
                                                                        typeof(bool),
                                                                        typeof(XamGeographicMap),
                                                                        new PropertyMetadata(true, (sender, e) =>
                                                                                            {
                                                                                                (sender as XamGeographicMap).RaisePropertyChanged(ZoomablePropertyName, e.OldValue, e.NewValue);
                                                                                            }));

        /// <summary>
        /// Gets or sets whether the map can be zoomed.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        public bool Zoomable
        {
            get { return (bool)this.GetValue(ZoomableProperty); }
            set { this.SetValue(ZoomableProperty, value); }
        }
        #endregion //Zoomable

        #region ResizeBehavior Property

        /// <summary>
        /// Static fields are initialized in textual order, so this default must stay above
        /// ResizeBehaviorProperty; placed after it, the metadata would get the enum's zero value
        /// instead.
        /// </summary>
        internal static MapResizeBehavior _defaultResizeBehavior = MapResizeBehavior.Auto;

        /// <summary>
        /// Matched in PropertyUpdatedOverride only through the base handling; this class has no
        /// case of its own for it, and the value is read directly in UpdateGeographicPeg and
        /// SlideActualWindowRectToGeographicPeg.
        /// </summary>
        private const string ResizeBehaviorPropertyName = "ResizeBehavior";

        /// <summary>
        /// Identifies the <see cref="ResizeBehavior"/> dependency property.
        /// </summary>
        /// <seealso cref="ResizeBehavior"/>
        public static readonly DependencyProperty ResizeBehaviorProperty = DependencyProperty.Register(ResizeBehaviorPropertyName,
                                                                typeof(MapResizeBehavior),
                                                                typeof(XamGeographicMap),
                                                                new PropertyMetadata(_defaultResizeBehavior, (sender, e) =>
                                                                {
                                                                    (sender as XamGeographicMap).RaisePropertyChanged(XamGeographicMap.ResizeBehaviorPropertyName, e.OldValue, e.NewValue);
                                                                }));

        /// <summary>
        /// Gets or sets how the map keeps its position when it is resized.
        /// </summary>
        public MapResizeBehavior ResizeBehavior
        {
            get { return (MapResizeBehavior)this.GetValue(ResizeBehaviorProperty); }
            set { this.SetValue(ResizeBehaviorProperty, value); }
        }
        #endregion // ResizeBehavior

        #region IsHorizontalWrappingEnabled Property

        private const string IsHorizontalWrappingEnabledPropertyName = "IsHorizontalWrappingEnabled";
    
        /// <summary>
        /// Identifies the <see cref="IsHorizontalWrappingEnabled"/> dependency property.
        /// </summary>
        /// <seealso cref="IsHorizontalWrappingEnabled"/>
        public static readonly DependencyProperty IsHorizontalWrappingEnabledProperty = DependencyProperty.Register(IsHorizontalWrappingEnabledPropertyName,
                                                                typeof(bool),
                                                                typeof(XamGeographicMap),
                                                                new PropertyMetadata(false, (sender, e) =>
                                                                {
                                                                    (sender as XamGeographicMap).RaisePropertyChanged(XamGeographicMap.IsHorizontalWrappingEnabledPropertyName, e.OldValue, e.NewValue);
                                                                }));

        #endregion // IsHorizontalWrappingEnabled

        /// <summary>
        /// Copy of IsHorizontalWrappingEnabled, updated only in the IsHorizontalWrappingEnabled
        /// case of PropertyUpdatedOverride. ResolveBackgroundTilingMode, ShouldHorizontalWrap and
        /// CalculateActualWindowRect read this copy, while ResolveZoomCoercionMode reads the
        /// dependency property itself.
        /// </summary>
        internal bool CachedIsHorizontalWrappingEnabled { get; set; }

        /// <summary>
        /// Gets or sets whether the map wraps horizontally.
        /// </summary>
        public bool IsHorizontalWrappingEnabled
        {
            get { return (bool)this.GetValue(IsHorizontalWrappingEnabledProperty); }
            set { this.SetValue(IsHorizontalWrappingEnabledProperty, value); }
        }

        #region Collapsed BackgroundTilingMode Property

        private const string BackgroundTilingModePropertyName = "BackgroundTilingMode";

        /// <summary>
        /// Identifies the <see cref="BackgroundTilingMode"/> dependency property.
        /// </summary>
        /// <seealso cref="BackgroundTilingMode"/>
        public static readonly DependencyProperty BackgroundTilingModeProperty = DependencyProperty.Register(BackgroundTilingModePropertyName,
                                                                typeof(MapBackgroundTilingMode),
                                                                typeof(XamGeographicMap),
                                                                new PropertyMetadata(MapBackgroundTilingMode.Auto, (sender, e) =>
                                                                {
                                                                    (sender as XamGeographicMap).RaisePropertyChanged(XamGeographicMap.BackgroundTilingModePropertyName, e.OldValue, e.NewValue);
                                                                }));

        /// <summary>
        /// Resolves Auto against the cached wrapping flag: Auto with wrapping on gives Wrapped,
        /// Auto with wrapping off gives NonWrapped, and an explicit Wrapped or NonWrapped is
        /// returned as set. Because it reads the cached flag, callers must update that flag before
        /// calling it.
        /// </summary>
        protected MapBackgroundTilingMode ResolveBackgroundTilingMode()
        {
			if (this.BackgroundTilingMode == MapBackgroundTilingMode.Auto && this.CachedIsHorizontalWrappingEnabled)
                return MapBackgroundTilingMode.Wrapped;
            else if (this.BackgroundTilingMode == MapBackgroundTilingMode.Auto)
                return MapBackgroundTilingMode.NonWrapped;
            else
                return this.BackgroundTilingMode;
        }

		/// <summary>
		/// Starts as NonWrapped, which is what Auto resolves to while wrapping is off; it is
		/// reassigned only in the BackgroundTilingMode and IsHorizontalWrappingEnabled cases of
		/// PropertyUpdatedOverride.
		/// </summary>
		private MapBackgroundTilingMode _cachedBackgroundTilingMode = MapBackgroundTilingMode.NonWrapped;

		internal MapBackgroundTilingMode CachedBackgroundTilingMode 
		{ 
			get { return _cachedBackgroundTilingMode; }
			set { _cachedBackgroundTilingMode = value; }
		}

        /// <summary>
        /// Gets or sets how the background tiles are laid out.
        /// </summary>
        public MapBackgroundTilingMode BackgroundTilingMode
        {
            get { return (MapBackgroundTilingMode)this.GetValue(BackgroundTilingModeProperty); }
            set { this.SetValue(BackgroundTilingModeProperty, value); }
        }

        #endregion // BackgroundTilingMode

        #region UseWorldRectForZoomBounds

        /// <summary>
        /// Full longitude range and the latitude limits of the square spherical Mercator
        /// projection. Rect normalizes its corners, so Top holds the southern latitude and Bottom
        /// the northern one; code throughout the map relies on that. Like the resize default, this
        /// must be initialized before WorldRectProperty registers it as a default.
        /// </summary>
        internal static Rect _defaultWorldRect = new Rect(
            new Point(-180, -85.05112878),
            new Point(180, 85.05112878));

        private const string UseWorldRectForZoomBoundsPropertyName = "UseWorldRectForZoomBounds";

        /// <summary>
        /// Identifies the <see cref="UseWorldRectForZoomBounds"/> dependency property.
        /// </summary>
        /// <seealso cref="UseWorldRectForZoomBounds"/>
        public static readonly DependencyProperty UseWorldRectForZoomBoundsProperty = DependencyProperty.Register(UseWorldRectForZoomBoundsPropertyName,
                                                                typeof(bool),
                                                                typeof(XamGeographicMap),
                                                                new PropertyMetadata(false, (sender, e) =>
                                                                {
                                                                    (sender as XamGeographicMap).RaisePropertyChanged(XamGeographicMap.UseWorldRectForZoomBoundsPropertyName, e.OldValue, e.NewValue);
                                                                }));

        /// <summary>
        /// Gets or sets whether the world rect limits zooming and panning.
        /// </summary>
        public bool UseWorldRectForZoomBounds
        {
            get { return (bool)this.GetValue(UseWorldRectForZoomBoundsProperty); }
            set { this.SetValue(UseWorldRectForZoomBoundsProperty, value); }
        }

        #endregion // UseWorldRectForZoomBounds

        #region SuppressZoomResetOnWorldRectChange

        private const string SuppressZoomResetOnWorldRectChangePropertyName = "SuppressZoomResetOnWorldRectChange";

        /// <summary>
        /// Identifies the <see cref="SuppressZoomResetOnWorldRectChange"/> dependency property.
        /// </summary>
        /// <seealso cref="SuppressZoomResetOnWorldRectChange"/>
        public static readonly DependencyProperty SuppressZoomResetOnWorldRectChangeProperty = DependencyProperty.Register(SuppressZoomResetOnWorldRectChangePropertyName,
                                                                typeof(bool),
                                                                typeof(XamGeographicMap),
                                                                new PropertyMetadata(false, (sender, e) =>
                                                                {
                                                                    (sender as XamGeographicMap).RaisePropertyChanged(XamGeographicMap.SuppressZoomResetOnWorldRectChangePropertyName, e.OldValue, e.NewValue);
                                                                }));

        /// <summary>
        /// Gets or sets whether the zoom is kept when the world rect changes.
        /// </summary>
        public bool SuppressZoomResetOnWorldRectChange
        {
            get { return (bool)this.GetValue(SuppressZoomResetOnWorldRectChangeProperty); }
            set { this.SetValue(SuppressZoomResetOnWorldRectChangeProperty, value); }
        }

        #endregion // SuppressZoomResetOnWorldRectChange

        #region WorldRect

        private const string WorldRectPropertyName = "WorldRect";

        /// <summary>
        /// Identifies the <see cref="WorldRect"/> dependency property.
        /// </summary>
        /// <seealso cref="WorldRect"/>
        public static readonly DependencyProperty WorldRectProperty = DependencyProperty.Register(WorldRectPropertyName,
                                                                typeof(Rect),
                                                                typeof(XamGeographicMap),
                                                                new PropertyMetadata(_defaultWorldRect, (sender, e) =>
                                                                {
                                                                    (sender as XamGeographicMap).RaisePropertyChanged(XamGeographicMap.WorldRectPropertyName, e.OldValue, e.NewValue);
                                                                }));

        internal const string ActualWorldRectPropertyName = "ActualWorldRect";

        /// <summary>
        /// Stays the all-zero default Rect until the constructor calls InvalidateActualWorldRect.
        /// </summary>
        private System.Windows.Rect _actualWorldRect;
        #endregion

        #region BackgroundContent

        internal const string BackgroundContentPropertyName = "BackgroundContent";

        private UIElement _backgroundContent;        

        #endregion // BackgroundContent

        #region XAxis
        
        internal const string XAxisPropertyName = "XAxis";

        private NumericXAxis _xAxis;

        #endregion // XAxis

        #region YAxis
        
        internal const string YAxisPropertyName = "YAxis";
        
        private NumericYAxis _yAxis;

        #endregion // YAxis

        /// <summary>
        /// The full zoom window in unit coordinates. It is the window passed to scalers when
        /// converting at full extent, the fallback when an intersection comes out empty, and the
        /// value WindowRect is reset to when WorldRect changes.
        /// </summary>
        private static Rect _unitRect = new Rect(0, 0, 1, 1);

        /// <summary>
        /// The default world rect expressed in unit window coordinates, as last computed by
        /// ScaleTilesetRect. SlideActualWindowRectToGeographicPeg reads it without recomputing, so
        /// it reflects the viewport at the previous ScaleTilesetRect call.
        /// </summary>
        protected Rect _scaleTilesetRect;

        /// <summary>
        /// Geographic point kept in place across resizes: X comes from the x axis (longitude) and Y
        /// from the y axis (latitude). NaN in either coordinate means no peg has been captured yet.
        /// </summary>
        protected Point _geographicPeg = new Point(double.NaN, double.NaN);

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="XamGeographicMap"/> class.
        /// </summary>
        public XamGeographicMap()
        {
            // Computed first because InvalidateActualWorldRect, called further down, divides by
            // this height inside PadGeographicRect; with the field's default zero those divisions
            // would yield infinities.
            this._defaultWorldRect_projectedHeight = SphericalMercatorVerticalScaler.GetProjectedValue(_defaultWorldRect.Bottom)
                                            - SphericalMercatorVerticalScaler.GetProjectedValue(_defaultWorldRect.Top);

			// Checks the license for this control type before any content or axes are set up.
			Utilities.ValidateLicense(typeof(XamGeographicMap), this);

            // Makes WPF look up the default style keyed to this control type.
            this.DefaultStyleKey = typeof(XamGeographicMap);

            // At this time, we do not support RTL in the map.
            this.GetChartRoot().FlowDirection = FlowDirection.LeftToRight;
            
            // Goes through the BackgroundContent setter, whose change handler subscribes to
            // ImageTilesReady, registers this map as the imagery's deferral handler and passes the
            // imagery to the map view.
            this.BackgroundContent = new OpenStreetMapImagery();

            // The setter raises the XAxis change, and the handler attaches the axis to this viewer
            // again; the old value is null here so nothing is detached.
            this.XAxis = new NumericXAxis { SeriesViewer = this, IsDisabled = true };
            // The scaler turns longitude into horizontal positions; the y axis below uses the
            // vertical Mercator scaler.
            this.XAxis.Scaler = new SphericalMercatorHorizontalScaler();

            this.YAxis = new NumericYAxis { SeriesViewer = this, IsDisabled = true };
            this.YAxis.Scaler = new SphericalMercatorVerticalScaler();

            // ActualWorldRect must exist before UpdateAxisRange, which copies its edges into the
            // axis minimum and maximum values.
            this.InvalidateActualWorldRect();
            this.UpdateAxisRange();

            // Runs last because the override forwards the scaling ratio to XamGeographicMapView.
            this.InitializeScalingRatio();            
        }

        /// <summary>
        /// After the base initialization, forwards the current ActualPixelScalingRatio to the map
        /// view so the imagery can be drawn at that ratio.
        /// </summary>
        protected override void InitializeScalingRatio()
        {
            base.InitializeScalingRatio();

            this.XamGeographicMapView.PixelScalingRatioChanged(this.ActualPixelScalingRatio);
        }

        #endregion // Constructor

        #region Static Constructor

        /// <summary>
        /// Runs once per type, registering the control with the theme manager before any instance
        /// is created.
        /// </summary>
        static XamGeographicMap()
        {
            Themes.ThemeManager.RegisterControl(typeof(XamGeographicMap));
        }

        #endregion //Static Constructor

		/// <summary>
		/// Determines if horizontal zooming is available
		/// </summary>
        public override bool IsZoomingHorizontallyEnabled()
		{
			// Zoomable governs both directions; the vertical check below returns the same value.
			return this.Zoomable;
		}

		/// <summary>
		/// Determines if vertical zooming is available
		/// </summary>
		public override bool IsZoomingVerticallyEnabled()
		{
			return this.Zoomable;
		}

        #region Properties

        #region Public Properties

        #region WorldRect

        /// <summary>
        /// Gets or sets the Rect that defines the bounds of the world the map is representing.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// The default
        /// is a full world map. Changing the WorldRect can be useful if you are only concerned
        /// working with a subset of the world, such as a single country.
        /// </p>
        /// </remarks>
        /// <seealso cref="UseWorldRectForZoomBounds"/>
        public Rect WorldRect
        {
            get { return (Rect)GetValue(WorldRectProperty); }
            set { SetValue(WorldRectProperty, value); }
        }

        /// <summary>
        /// Read-only outside the class; InvalidateActualWorldRect is the only writer. The change is
        /// raised only when the value differs, and the ActualWorldRect case in
        /// PropertyUpdatedOverride then re-renders every series.
        /// </summary>
        public Rect ActualWorldRect
        {
            get { return _actualWorldRect; }
            private set
            {
                if (_actualWorldRect != value)
                {
                    object oldValue = _actualWorldRect;
                    _actualWorldRect = value;
                    this.RaisePropertyChanged(XamGeographicMap.ActualWorldRectPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Public accessor returning the same value as ActualWorldRect.
        /// </summary>
        public Rect GetCurrentActualWorldRect()
        {
            return this.ActualWorldRect;
        }

        /// <summary>
        /// Recomputes ActualWorldRect from WorldRect, sliding the padded rect back inside the
        /// default world only when the coercion mode is WorldRect. An empty WorldRect leaves the
        /// previous ActualWorldRect in place.
        /// </summary>
        private void InvalidateActualWorldRect()
        {
            if (this.WorldRect.IsEmpty)
                return;

            this.ActualWorldRect = this.PadGeographicRect(this.WorldRect, this.CachedZoomCoercionMode == ZoomCoercionMode.WorldRect);
        }

        /// <summary>
        /// Pads a geographic rect so its shape matches the Mercator tileset: it compares the rect's
        /// projected height, scaled by its share of 360 degrees, with the default world's projected
        /// height, then widens the longitude span or grows the projected latitude span, keeping the
        /// rect centered. Example: the default world rect itself has a ratio of 1 and matching
        /// height, so neither branch runs and it is returned unchanged.
        /// </summary>
        private Rect PadGeographicRect(Rect input, bool coerce)
        {
            double top = input.Top;
            double left = input.Left;
            double width = input.Width;
            double height = input.Height;

            double inputBottom = SphericalMercatorVerticalScaler.GetProjectedValue(input.Bottom);
            double inputTop = SphericalMercatorVerticalScaler.GetProjectedValue(input.Top);
            double inputHeight = inputBottom - inputTop;

            // Share of the full 360-degree width that the input covers; 180 degrees gives 0.5.
            var windowRatio = (input.Width / _defaultWorldRect.Width);
            // Projected value of the southern limit, the lower bound used when sliding a padded
            // rect back into range.
            double projectedTop = SphericalMercatorVerticalScaler.GetProjectedValue(_defaultWorldRect.Top);

            // Example: longitude 0 to 180 with the full latitude range has ratio 0.5, so its
            // projected height divided by 0.5 is twice the default and this branch widens it:
            // tilesetPixelHeight is 1, the added share is 0.5, left moves 90 degrees west and
            // width becomes 360, giving -90 to 270.
            if (inputHeight / windowRatio > this._defaultWorldRect_projectedHeight)
            {
                // If the requested window is wider than the tileset, we need to expand the height of the window
                // to match the ratio of the tileset, keeping it centered vertically.
                double tilesetPixelHeight = inputHeight / this._defaultWorldRect_projectedHeight;
                // Extra width needed, as a share of 360 degrees.
                double addPixels = tilesetPixelHeight - windowRatio;

                // Half of the extra width goes on each side, so the center longitude is unchanged.
                left -= addPixels / 2 * _defaultWorldRect.Width;
                width = tilesetPixelHeight * _defaultWorldRect.Width;

                // With coerce on, the widened rect slides rather than shrinks; in the example
                // above, -90 to 270 passes the left check, overruns 180 by 90 and moves back to
                // -180 to 180. Only one side is checked, so a rect wider than 360 degrees stays
                // overhanging on the right.
                if (coerce)
                {
                    if (left < _defaultWorldRect.Left)
                        left += _defaultWorldRect.Left - left;
                    else if (left + width > _defaultWorldRect.Right)
                        left -= left + width - _defaultWorldRect.Right;
                }
            }
            else if (inputHeight / windowRatio < this._defaultWorldRect_projectedHeight)
            {
                // if the requested window is taller than the tileset, we need to expand the width of the
                // window to match the ratio of the tileset.
                double tilesetPixelHeight = this._defaultWorldRect_projectedHeight * windowRatio;
                // Projected height to add so that the rect's height matches its width in tileset
                // proportions; it is split evenly above and below.
                double remainingProjectedPixelHeight = tilesetPixelHeight - inputHeight;

                // Top and bottom are adjusted in projected space, where the tileset is linear,
                // then converted back to degrees.
                double newTop = inputTop - remainingProjectedPixelHeight / 2;
                double newBottom = inputBottom + remainingProjectedPixelHeight / 2;

                // With coerce on, the grown span is shifted, not shrunk, so it lies between the
                // projected southern limit and that limit plus the default projected height.
                if (coerce)
                {
                    if (newTop < projectedTop)
                    {
                        double shift = projectedTop - newTop;
                        newTop += shift;
                        newBottom += shift;
                    }
                    else if (newBottom > projectedTop + this._defaultWorldRect_projectedHeight)
                    {
                        newTop -= newBottom - (projectedTop + this._defaultWorldRect_projectedHeight);
                        newBottom -= newBottom - (projectedTop + this._defaultWorldRect_projectedHeight);
                    }
                }
                
                // Back to degrees; height is the difference of the unprojected edges, so it is not
                // the degree span that a linear scaling would give.
                top = SphericalMercatorVerticalScaler.GetUnprojectedValue(newTop);
                height = SphericalMercatorVerticalScaler.GetUnprojectedValue(newBottom) - top;
            }

            // In the first branch top and height keep the input's degrees; in the second, left and
            // width do.
            return new Rect(left, top, width, height);
        }

        
        #endregion

        #region BackgroundContent

        /// <summary>
        /// Reference comparison: setting the same element again raises nothing, while any new value
        /// raises the BackgroundContent change that rewires the imagery.
        /// </summary>
        [WFSuppressWidgetMember]
        [TSSuppressWidgetMember]
        [JsonAPIIncludeMemberAttribute]
        [DontObfuscate]
        public UIElement BackgroundContent
        {
            get
            {
                return this._backgroundContent;
            }

            set
            {
                // Compared against the current value so the change handler runs only on a real
                // replacement.
                if (value != this.BackgroundContent)
                {
                    object oldValue = this._backgroundContent;
                    this._backgroundContent = value;
                    this.RaisePropertyChanged(XamGeographicMap.BackgroundContentPropertyName, oldValue, value);
                }
            }
        }

        #endregion // BackgroundContent

        #region XAxis

		/// <summary>
		/// Replacing the axis raises XAxis, whose handler detaches the old axis from this viewer
		/// and attaches the new one.
		/// </summary>
		[WFSuppressWidgetMember]
        [JsonAPISuppressWidgetMember]
        public NumericXAxis XAxis
        {
            get
            {
                return this._xAxis;
            }

            set
            {
                // Same pattern as XAxis: only a different instance triggers the detach and attach.
                if (value != this.XAxis)
                {
                    object oldValue = this._xAxis;
                    this._xAxis = value;
                    this.RaisePropertyChanged(XamGeographicMap.XAxisPropertyName, oldValue, value);
                }
            }
        }

        #endregion // XAxis

        #region YAxis

		[WFSuppressWidgetMember]
        [JsonAPISuppressWidgetMember]
        public NumericYAxis YAxis
        {
            get
            {
                return this._yAxis;
            }

            set
            {
                if (value != this.YAxis)
                {
                    object oldValue = this._yAxis;
                    this._yAxis = value;
                    this.RaisePropertyChanged(XamGeographicMap.YAxisPropertyName, oldValue, value);
                }
            }
        }

        #endregion // YAxis
        #endregion // Public Properties

        #region Private/Internal Properties

        /// <summary>
        /// The BackgroundContent cast to GeographicMapImagery, or null when the content is some
        /// other element; maintained in the BackgroundContent case of PropertyUpdatedOverride.
        /// </summary>
        internal GeographicMapImagery BackgroundImagery { get; set; }

        #endregion //Private/Internal Properties

        #endregion // Properties

        #region Methods

        #region Public Methods

        /// <summary>
        /// Same result as GetZoomFromGeographic with a geographic rect.
        /// </summary>
        [DontObfuscate]
        public Rect GetZoomRectFromGeoRect(Rect geographic)
        {
            return this.GetZoomFromGeographic(geographic);
        }

        /// <summary>
        /// Updates the zoom window.
        /// </summary>
        /// <param name="zoomWindow">The new zoom window.</param>
        public void UpdateZoomWindow(Rect zoomWindow)
        {
            // Writing WindowRect raises its change, and the handler recaptures the geographic peg.
            this.WindowRect = zoomWindow;
        }

        /// <summary>
        /// Writing WorldRect runs the WorldRect case of PropertyUpdatedOverride, which can reset
        /// the zoom and recomputes the world, axes and window.
        /// </summary>
        public void UpdateWorldRect(Rect worldRect)
        {
            this.WorldRect = worldRect;
        }

        /// <summary>
        /// Gets the zoom from the specified geographic rectangle.
        /// </summary>
        /// <param name="geographic">The geographic.</param>
        /// <returns></returns>
        [TSClientName("getZoomFromGeographicRect")]
        public Rect GetZoomFromGeographic(Rect geographic)
        {
            // Pads the rect to the tileset aspect without coercion and adds no pixel margin.
            return this.ConvertGeographicToZoomHelper(geographic, true, 0);
        }

        /// <summary>
        /// Skips aspect padding but widens the result by the given number of viewport pixels on
        /// each side; with 1 pixel and a 1000-pixel-wide viewport, x moves left by 0.001 and the
        /// width grows by 0.002.
        /// </summary>
        public Rect ConvertGeographicToZoom(Rect geographic, double extraPixelPadding)
        {
            return this.ConvertGeographicToZoomHelper(geographic, false, extraPixelPadding);
        }

        /// <summary>
        /// Scales the rect's edges into viewport pixels at full extent, using the unit rect as the
        /// window, then divides by the viewport size to get unit window coordinates. The result is
        /// clipped to the unit square, and an empty clip returns the whole square.
        /// </summary>
        private Rect ConvertGeographicToZoomHelper(Rect geographic, bool adjustPadding, double extraPadding)
        {
            var geo = geographic;
            // Padding is applied only for GetZoomFromGeographic, not for ConvertGeographicToZoom.
            if (adjustPadding)
            {
                geo = PadGeographicRect(geographic, false);
            }


            var axisx = this.XAxis;
            var axisy = this.YAxis;
            // A unit-rect window means the positions are taken at full extent, independent of the
            // current zoom.
            ScalerParams scalerXViewport = new ScalerParams(_unitRect, this.ViewportRect, axisx.IsInverted);
			scalerXViewport.EffectiveViewportRect = this.EffectiveViewport;
            ScalerParams scalerYViewport = new ScalerParams(_unitRect, this.ViewportRect, axisy.IsInverted);
			scalerYViewport.EffectiveViewportRect = this.EffectiveViewport;

            // Each edge is scaled separately, so a non-linear Mercator y scale is respected at
            // both latitudes.
            double viewportLeft = XAxis.GetScaledValue(geo.Left, scalerXViewport);
            double viewportRight = XAxis.GetScaledValue(geo.Right, scalerXViewport);
            double viewportTop = YAxis.GetScaledValue(geo.Top, scalerYViewport);
            double viewportBottom = YAxis.GetScaledValue(geo.Bottom, scalerYViewport);

            // Extra padding is subtracted from the origin here and added twice to the size below,
            // keeping the rect centered.
            double x = (viewportLeft - extraPadding) / ViewportRect.Width;
            // Geographic Bottom is the northern latitude; the code takes its pixel position as the
            // upper edge of the zoom rect, so north is expected to scale to the smaller pixel y.
            double y = (viewportBottom - extraPadding) / ViewportRect.Height;
            double width = (viewportRight - viewportLeft + 2 * extraPadding) / ViewportRect.Width;
            // Top is the southern latitude, so its pixel value minus the northern one gives the
            // pixel height.
            double height = (viewportTop - viewportBottom + 2 * extraPadding) / ViewportRect.Height;

            Rect zoomRect = new Rect(x, y, width, height);
            // Clipping keeps the result within the zoom window's legal range of 0 to 1.
            zoomRect.Intersect(_unitRect);

            // A rect wholly outside the world yields an empty intersection, so the whole map is
            // shown instead.
            if (zoomRect.IsEmpty)
                zoomRect = _unitRect;

            return zoomRect;
        }

        /// <summary>
        /// Builds a geographic rect from two corners: x from the north-west longitude, y from the
        /// south-east latitude. Example: NW (-10, 50) and SE (10, 40) give Rect(-10, 40, 20, 10). A
        /// negative width or height returns the full unit rect; zero passes and goes through
        /// padding.
        /// </summary>
        [TSClientName("getZoomFromGeographicPoints")]
        public Rect GetZoomFromGeographic(Point northWest, Point southEast)
        {
            double x = northWest.X;
            double y = southEast.Y;
            double width = southEast.X - northWest.X;
            double height = northWest.Y - southEast.Y;

            if (width < 0 || height < 0)
                return _unitRect;

            Rect rect = new Rect(x, y, width, height);
			return this.GetZoomFromGeographic(rect );
        }

        /// <summary>
        /// Returns a geo-coordinate rect corresponding to the specified window-coordinate rect.
        /// </summary>
        /// <param name="windowRect"></param>
        /// <returns></returns>
        public Rect GetGeographicFromZoom(Rect windowRect)
        {
            // Unscales the content viewport's corners through the given window to get the
            // geographic rect it shows. The pixel top unscales to the northern latitude, so the
            // rect starts at bottom and has height top minus bottom. With WorldRect coercion the
            // result is clipped to the default world, falling back to the whole world when the
            // clip is empty.
            var axisx = this.XAxis;
            var axisy = this.YAxis;
			ScalerParams scalerXWindow = new ScalerParams(windowRect, this.ViewportRect, axisx.IsInverted);
			scalerXWindow.EffectiveViewportRect = this.EffectiveViewport;
			ScalerParams scalerYWindow = new ScalerParams(windowRect, this.ViewportRect, axisy.IsInverted);
			scalerYWindow.EffectiveViewportRect = this.EffectiveViewport;

            Rect contentViewport = this.ContentViewport;
            double left = axisx.GetUnscaledValue(contentViewport.Left, scalerXWindow);
            double top = axisy.GetUnscaledValue(contentViewport.Top, scalerYWindow);
            double right = axisx.GetUnscaledValue(contentViewport.Right, scalerXWindow);
            double bottom = axisy.GetUnscaledValue(contentViewport.Bottom, scalerYWindow);

            double width = right - left;
            double height = top - bottom;
            
            Rect geoRect = new Rect(left, bottom, width, height);
            if (this.CachedZoomCoercionMode == ZoomCoercionMode.WorldRect)
            {
                geoRect.Intersect(_defaultWorldRect);
                if (geoRect.IsEmpty)
                    geoRect = _defaultWorldRect;
            }

            return geoRect;
        }

        /// <summary>
        /// Returns a geographic point from a pixel coordinate.
        /// </summary>
        /// <param name="pixelCoordinate">Pixel coordinate to convert to a geographic coordinate.</param>
        /// <returns></returns>
        public Point GetGeographicPoint(Point pixelCoordinate)
        {
            // Converts using the axes' current window and viewport, so the same pixel gives
            // different coordinates at different zoom levels.
            double x = ((NumericAxisBase)this.XAxis).UnscaleValue(pixelCoordinate.X);
            double y = ((NumericAxisBase)this.YAxis).UnscaleValue(pixelCoordinate.Y);
            return new Point(x, y);
        }

        /// <summary>
        /// Returns a pixel coordinate from a geographic point.
        /// </summary>
        /// <param name="geographicCoordinate">Geographic coordinate to convert to a pixel coordinate.</param>
        /// <returns></returns>
        public Point GetPixelPoint(Point geographicCoordinate)
        {
            // Inverse of GetGeographicPoint: X scales longitude and Y scales latitude through the
            // axes' current state.
            double x = this.XAxis.ScaleValue(geographicCoordinate.X);
            double y = this.YAxis.ScaleValue(geographicCoordinate.Y);
            return new Point(x, y);
        }
        
        /// <summary>
        /// Forwards to GetPixelPoint and is hidden from editors.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Obsolete("This method is deprecated. Use GetPixelPoint(Point geographicCoordinate) instead.")]
        public Point GetWindowPoint(Point geographicCoordinate)
        {
            return this.GetPixelPoint(geographicCoordinate);
        }

        /// <summary>
        /// Only imagery backgrounds have a tile cache; any other BackgroundContent makes this a
        /// no-op.
        /// </summary>
        public void ClearTileCache()
        {
            GeographicMapImagery mapImagery = this.BackgroundContent as GeographicMapImagery;
            if (mapImagery != null)
            {
                mapImagery.ClearTileCache();
            }
        }

        #endregion // Public Methods

        #region Internal Methods

        /// <summary>
        /// Freezes the brush only when the viewer's cached setting asks for it and the brush can be
        /// frozen; a frozen WPF brush cannot be changed afterwards.
        /// </summary>
        internal void PrepareBrush(Brush b)
        {
            if (this.ShouldFreezeBrushesCached && b.CanFreeze)
                b.Freeze();
        }

        /// <summary>
        /// Builds the visual template for this <see cref="Control"/>
        /// </summary>
        public override void OnApplyTemplate()
        {
            // Adds nothing to the base template handling.
            base.OnApplyTemplate();
            
        }

        /// <summary>
        /// The map always zooms with a fixed aspect ratio.
        /// </summary>
        public override bool UseFixedAspectZoom()
        {
            return true;
        }

        /// <summary>
        /// Captures the geographic point under the viewport's center when ResizeBehavior is
        /// MaintainCenterPosition, otherwise under its top-left corner. With an empty or zero-sized
        /// viewport the previous peg, possibly NaN, is kept.
        /// </summary>
        protected void UpdateGeographicPeg()
        {
            if (this.ResizeBehavior == MapResizeBehavior.MaintainCenterPosition)
            {
                if (!ViewportRect.IsEmpty && ViewportRect.Width > 0 && ViewportRect.Height > 0)
                {
                    double x = ((NumericAxisBase)this.XAxis).UnscaleValue(ViewportRect.Left + ViewportRect.Width / 2);
                    double y = ((NumericAxisBase)this.YAxis).UnscaleValue(ViewportRect.Top + ViewportRect.Height / 2);
                    this._geographicPeg = new Point(x, y);
                }
            }
            else
            {
                if (!ViewportRect.IsEmpty && ViewportRect.Width > 0 && ViewportRect.Height > 0)
                {
                    double x = ((NumericAxisBase)this.XAxis).UnscaleValue(ViewportRect.Left);
                    double y = ((NumericAxisBase)this.YAxis).UnscaleValue(ViewportRect.Top);
                    this._geographicPeg = new Point(x, y);
                }
            }
        }


        /// <summary>
        /// After a resize, moves the window so the pegged point lands at the viewport's center or
        /// top-left again, keeping the window size. Example with MaintainCenterPosition: a peg
        /// scaling to 600 pixels of a 1000-pixel width and a window width of 0.2 gives left 0.6
        /// minus 0.1, that is 0.5. Each result is then clamped inside the tileset rect.
        /// </summary>
        protected void SlideActualWindowRectToGeographicPeg()
        {
            // Without a captured peg, one is taken from the current viewport first; if that still
            // fails, nothing moves.
            if (double.IsNaN(_geographicPeg.X) || double.IsNaN(_geographicPeg.Y))
            {
                this.UpdateGeographicPeg();
            }

            double onGeographicPegLatitude = _geographicPeg.X;
            double onGeographicPegLongitude = _geographicPeg.Y;

            if (!double.IsNaN(onGeographicPegLatitude) && !double.IsNaN(onGeographicPegLongitude))
            {
				double left = this.ActualWindowRect.Left;
				double top = this.ActualWindowRect.Top;
				double width = this.ActualWindowRect.Width;
				double height = this.ActualWindowRect.Height;

                // A dimension is left where it is when the window is already larger than the
                // tileset in that dimension.
                if (!(width > _scaleTilesetRect.Width))
                {
                    // Scaling at full extent (unit window) gives the peg's position as a share of
                    // the viewport once divided by its width.
                    ScalerParams scalerXViewport = new ScalerParams(_unitRect, this.ViewportRect, this.XAxis.IsInverted);
					scalerXViewport.EffectiveViewportRect = this.EffectiveViewport;
                    double scaledValueViewportx = this.XAxis.GetScaledValue(onGeographicPegLatitude, scalerXViewport);

                    if (this.ResizeBehavior == MapResizeBehavior.MaintainCenterPosition)
                        left = (scaledValueViewportx / this.ViewportRect.Width) - (width / 2);
                    else
                        left = (scaledValueViewportx / this.ViewportRect.Width);

                    // Clamped so the window stays within the tileset horizontally; the right edge
                    // is checked first.
                    if (left + width > _scaleTilesetRect.Right)
                        left = _scaleTilesetRect.Right - width;
                    else if (left < _scaleTilesetRect.Left)
                        left = _scaleTilesetRect.Left;
                }

                if (!(height > _scaleTilesetRect.Height))
                {
                    ScalerParams scalerYViewport = new ScalerParams(_unitRect, this.ViewportRect, this.YAxis.IsInverted);
					scalerYViewport.EffectiveViewportRect = this.EffectiveViewport;
                    double scaledValueViewporty = this.YAxis.GetScaledValue(onGeographicPegLongitude, scalerYViewport);

                    if (this.ResizeBehavior == MapResizeBehavior.MaintainCenterPosition)
                        top = (scaledValueViewporty / this.ViewportRect.Height) - (height / 2);
                    else
                        top = (scaledValueViewporty / this.ViewportRect.Height);

                    // Same clamp vertically; the bottom edge is checked first.
                    if (top + height > _scaleTilesetRect.Bottom)
                        top = _scaleTilesetRect.Bottom - height;
                    else if (top < _scaleTilesetRect.Top)
                        top = _scaleTilesetRect.Top;
                }

				// Applied through WindowNotify with the same size, so only the position changes.
				this.WindowNotify(new Rect(left, top, width, height), false);
            }
        }
        #endregion // Internal Methods

        #region Protected Overrides

        /// <summary>
        /// Always true for this viewer.
        /// </summary>
        public override bool IsMap
        {
            get
            {
                return true;
            }
        }
        

        /// <summary>
        /// Starts from the base result and, when both axes exist, adjusts its position against the
        /// tileset. With WorldRect coercion, a window larger than the tileset is centered at 0.5
        /// and a smaller one is clamped inside. With wrapping on, no world bounds and no coercion,
        /// left is folded into range and the window jumps to the other copy when more than 80
        /// percent of it hangs off one side. With world bounds, it is shrunk and slid inside the
        /// padded WorldRect.
        /// </summary>
        protected override Rect CalculateActualWindowRect()
        {
            Rect actualWindowRect = base.CalculateActualWindowRect();

            if (this.XAxis == null || this.YAxis == null)
                return actualWindowRect;

            // Refreshes the unit-space tileset rect from the current viewport before any
            // comparison.
            ScaleTilesetRect();

            double left = actualWindowRect.Left;
            double top = actualWindowRect.Top;

            // Adjustments in this block only change the returned rect; they do not set
            // adjustWindowRect, so WindowRect is not written back for them.
            if (this.CachedZoomCoercionMode == ZoomCoercionMode.WorldRect)
            {
                if (this.WindowRect.Width > _scaleTilesetRect.Width)
                {
                    left = .5 - (this.WindowRect.Width / 2);
                }
                else
                {
                    if (left + actualWindowRect.Width > _scaleTilesetRect.Right)
                        left = _scaleTilesetRect.Right - this.WindowRect.Width;
                    else if (left < _scaleTilesetRect.Left)
                        left = _scaleTilesetRect.Left;
                }

                if (this.WindowRect.Height > _scaleTilesetRect.Height)
                {
                    top = .5 - (this.WindowRect.Height / 2);
                }
                else
                {
                    if (top + this.WindowRect.Height > _scaleTilesetRect.Bottom)
                        top = _scaleTilesetRect.Bottom - this.WindowRect.Height;
                    else if (top < _scaleTilesetRect.Top)
                        top = _scaleTilesetRect.Top;
                }
            }

            bool adjustWindowRect = false;

            // Example of the folding: left 2.3 becomes 0.3 plus 1, that is 1.3; left -1.3 becomes
            // -0.3.
            if (!this.UseWorldRectForZoomBounds && this.CachedZoomCoercionMode == ZoomCoercionMode.None && this.CachedIsHorizontalWrappingEnabled)
            {
                if (left > 1)
                    left = left - Math.Floor(left) + 1;

                if (left < 0)
                    left = 0 - ((Math.Ceiling(left) - left));

                // Example with the tileset at 0 to 1: a window from 0.95 with width 0.5 hangs 0.45
                // off the right, 90 percent of its width, so left becomes 0 minus 0.05 and the
                // window shows -0.05 to 0.45 instead.
                if (actualWindowRect.Right - _scaleTilesetRect.Right > 0 && (actualWindowRect.Right - _scaleTilesetRect.Right) / actualWindowRect.Width > .8)
                {
                    left = _scaleTilesetRect.Left - (actualWindowRect.Width - (actualWindowRect.Right - _scaleTilesetRect.Right));
                    adjustWindowRect = true;
                }
                else if (actualWindowRect.Left < _scaleTilesetRect.Left && Math.Abs(actualWindowRect.Left - _scaleTilesetRect.Left) / actualWindowRect.Width > .8)
                {
                    left = _scaleTilesetRect.Right - Math.Abs(actualWindowRect.Left - _scaleTilesetRect.Left);
                    adjustWindowRect = true;
                }
            }

            // Keeps the base size; only the position has changed so far.
            Rect updatedWindowRect = new Rect(left, top, actualWindowRect.Width, actualWindowRect.Height);

            if (this.UseWorldRectForZoomBounds)
            {
                // The world bounds in unit window coordinates with one pixel of margin, then
                // widened to the viewport's aspect.
                Rect zoomWorldRect = this.ConvertGeographicToZoom(this.WorldRect, 1);
                zoomWorldRect = this.FixAspect(zoomWorldRect);

                double currentCenterX = updatedWindowRect.Left + updatedWindowRect.Width / 2d;
                double currentCenterY = updatedWindowRect.Top + updatedWindowRect.Height / 2d;

                // Width is reduced to the bounds' width with height following the window's own
                // ratio, around the same center.
                if (updatedWindowRect.Width > zoomWorldRect.Width)
                {
                    // fix height, so the current center is maintained
                    double heightRatio = updatedWindowRect.Height / updatedWindowRect.Width;
                    double newWidth = zoomWorldRect.Width;
                    double newHeight = heightRatio * newWidth;
                    updatedWindowRect = new Rect(currentCenterX - newWidth / 2,
                                                currentCenterY - newHeight / 2,
                                                newWidth, newHeight);

                    adjustWindowRect = true;
                }

                // Re-checks height after the width step, since the window's ratio can still leave
                // it taller than the bounds.
                if (updatedWindowRect.Height > zoomWorldRect.Height)
                {
                    // fix height, so the current center is maintained
                    double widthRatio = updatedWindowRect.Width / updatedWindowRect.Height;
                    double newHeight = zoomWorldRect.Height;
                    double newWidth = widthRatio * newHeight;
                    updatedWindowRect = new Rect(currentCenterX - newWidth / 2,
                                                currentCenterY - newHeight / 2,
                                                newWidth, newHeight);

                    adjustWindowRect = true;
                }

                // The four edge checks slide the window inside the bounds in the order left, top,
                // right, bottom, so right and bottom win when both edges of a dimension are
                // outside.
                if (updatedWindowRect.Left < zoomWorldRect.Left)
                {
                    updatedWindowRect = new Rect(zoomWorldRect.Left,
                                                updatedWindowRect.Top,
                                                updatedWindowRect.Width,
                                                updatedWindowRect.Height);
                    adjustWindowRect = true;
                }

                if (updatedWindowRect.Top < zoomWorldRect.Top)
                {
                    updatedWindowRect = new Rect(updatedWindowRect.Left,
                                                zoomWorldRect.Top,
                                                updatedWindowRect.Width,
                                                updatedWindowRect.Height);
                    adjustWindowRect = true;
                }

                if (updatedWindowRect.Right > zoomWorldRect.Right)
                {
                    updatedWindowRect = new Rect(zoomWorldRect.Right - updatedWindowRect.Width,
                                                updatedWindowRect.Top,
                                                updatedWindowRect.Width,
                                                updatedWindowRect.Height);
                    adjustWindowRect = true;
                }

                if (updatedWindowRect.Bottom > zoomWorldRect.Bottom)
                {
                    updatedWindowRect = new Rect(updatedWindowRect.Left,
                                                zoomWorldRect.Bottom - updatedWindowRect.Height,
                                                updatedWindowRect.Width,
                                                updatedWindowRect.Height);
                    adjustWindowRect = true;
                }
            }

            // Writes the corrected rect back to WindowRect only when it moved or shrank; the flag
            // brackets the write and is cleared right after, so later WindowRect changes are
            // handled normally.
            if (adjustWindowRect)
            {
                this.IgnoreActualWindowRecalculate = true;
                this.WindowRect = updatedWindowRect;
                this.IgnoreActualWindowRecalculate = false;
            }


            return updatedWindowRect;
        }
        

        /// <summary>
        /// Gets the Tuple containing both whether the series are wrappable and how many projected pixels left over  in the wrapping space
        /// on the x-axis as a result of the nonwrappable area being a multiple of  pixels.
        /// </summary>        
        protected override Tuple<bool, double> GetHorizontalWrapInfo(Rect windowRect, ScalerParams xParams)
        {
            // Measures how far the window hangs off the tileset's right and left, as shares of its
            // width. With no overhang it returns false and zero. Otherwise the padding is the
            // pixel width of 360 degrees under xParams, positive when the right overhang is at
            // least the left one and negative otherwise. Example: if -180 to 180 scale to 0 to
            // 2000 pixels, a right overhang gives 2000 and a left one -2000.
            bool shouldPadWrapRange = true;
            bool isLeftOverPositive = true;

            double wrapPadding = 0;

            Rect scaleTilesetRect = ScaleTilesetRect();

            double leftPixels = 0;
            double rightPixels = 0;

            if (windowRect.Right - scaleTilesetRect.Right > 0)
                rightPixels = (windowRect.Right - scaleTilesetRect.Right) / windowRect.Width;

            if (windowRect.Left < scaleTilesetRect.Left)
                leftPixels = Math.Abs(windowRect.Left - scaleTilesetRect.Left) / windowRect.Width;

            if (leftPixels == 0 && rightPixels == 0)
                shouldPadWrapRange = false;


            // Equal overhangs on both sides keep the positive direction.
            if (leftPixels > rightPixels)
                isLeftOverPositive = false;
            
            if (shouldPadWrapRange)
            {
                if (isLeftOverPositive)
                {
                    double leftValue = this._xAxis.GetScaledValue(-180, xParams);
                    double rightValue = this._xAxis.GetScaledValue(180, xParams);
                    
                    wrapPadding = rightValue - leftValue;
                }
                else
                {
                    double leftValue = this._xAxis.GetScaledValue(-180, xParams);
                    double rightValue = this._xAxis.GetScaledValue(180, xParams);

                    wrapPadding = leftValue - rightValue;
                }
            }

            return new Tuple<bool, double>(shouldPadWrapRange, wrapPadding);
        }

        /// <summary>
        /// Scales the default world rect into viewport pixels at full extent and divides by the
        /// viewport size, storing the unit-space result in _scaleTilesetRect and returning it. As
        /// in ConvertGeographicToZoomHelper, the northern latitude gives the rect's top.
        /// </summary>
        protected override Rect ScaleTilesetRect()
        {
            ScalerParams scalerXViewport = new ScalerParams(_unitRect, this.ViewportRect, this.XAxis.IsInverted);
			scalerXViewport.EffectiveViewportRect = this.EffectiveViewport;
            ScalerParams scalerYViewport = new ScalerParams(_unitRect, this.ViewportRect, this.YAxis.IsInverted);
			scalerYViewport.EffectiveViewportRect = this.EffectiveViewport;


            double defaultTilesetLeft = this.XAxis.GetScaledValue(_defaultWorldRect.Left, scalerXViewport);
            double defaultTilesetRight = this.XAxis.GetScaledValue(_defaultWorldRect.Right, scalerXViewport);
            double defaultTilesetTop = this.YAxis.GetScaledValue(_defaultWorldRect.Top, scalerYViewport);
            double defaultTilesetBottom = this.YAxis.GetScaledValue(_defaultWorldRect.Bottom, scalerYViewport);

            //  Convert pixel coordinates to unit coordinates.
            this._scaleTilesetRect = new Rect(defaultTilesetLeft / this.ViewportRect.Width,
                                              defaultTilesetBottom / this.ViewportRect.Height,
                                              (defaultTilesetRight - defaultTilesetLeft) / this.ViewportRect.Width,
                                              (defaultTilesetTop - defaultTilesetBottom) / this.ViewportRect.Height);

            return this._scaleTilesetRect;
        }
        /// <summary>
        /// Projected height of the default world rect, set once in the constructor and used by
        /// PadGeographicRect.
        /// </summary>
        internal double _defaultWorldRect_projectedHeight;

        /// <summary>
        /// Returns a new rect that preserves the original rect as well as having the same aspect ratio as the viewport rect.
        /// </summary>
        /// <param name="zoom">Rect to preserve</param>
        /// <returns>Rect with the same aspect ratio as the viewport.</returns>        
        private Rect FixAspect(Rect zoom)
        {
            // The minimum window width bounds both dimensions below; the height minimum is not
            // used here.
            double windowRectMinWidth = this.ActualWindowRectMinWidth;
            // Center of the input rect, used to recenter whichever dimension changes.
            double oldLeft = (0.5 * (zoom.Left + zoom.Right));
            double oldTop = (0.5 * (zoom.Top + zoom.Bottom));

            double oldW = (zoom.Width);
            double oldH = (zoom.Height);


            // Sizes are clamped to between the minimum and 1 before the aspect check, so clamping
            // alone can also mark a dimension as changed.
            double newW = MathUtil.Clamp(zoom.Width, windowRectMinWidth, 1d);
            double newH = MathUtil.Clamp(zoom.Height, windowRectMinWidth, 1d);

            var viewport = this.ViewportRect;
            //  coerce the one dimension so the new rect has the same aspect ratio as the viewport rect.
            double viewAspect = (double)viewport.Width / viewport.Height;


            // Fix width or height (whichever yields a bigger rect in both dimensions)
            double newWpx = newW * viewport.Width;
            double newHpx = newH * viewport.Height;
			// Grows the smaller pixel dimension until the pixel aspect matches the viewport.
			// Example: viewport 1000 by 500 and zoom 0.2 by 0.4 give 200 by 200 pixels; 200 times
			// 2 exceeds 200, so the width becomes 400 pixels, 0.4 in unit terms.
			if (newWpx / newHpx != viewAspect)
			{
				if ((newHpx * viewAspect) > newWpx)
				{
					newWpx = newHpx * viewAspect;
					newW = newWpx / viewport.Width;
				}
				else
				{
					newHpx = newWpx / viewAspect;
					newH = newHpx / viewport.Height;
				}

			}

            // Only dimensions that changed are recentered; unchanged ones keep their original
            // edges.
            bool fixedW = (newW != oldW);
            bool fixedH = (newH != oldH);

            double left = fixedW ? oldLeft - 0.5 * newW : zoom.Left;
            double top = fixedH ? oldTop - 0.5 * newH : zoom.Top;
            double right = fixedW ? oldLeft + 0.5 * newW : zoom.Right;
            double bottom = fixedH ? oldTop + 0.5 * newH : zoom.Bottom;

            // Slides the rect inside the unit square without changing its size; right and bottom
            // are checked after left and top, so they win when the rect is wider or taller than 1.
            if (left < 0)
            {
                left = 0;
                right = left + newW;
            }

            if (right > 1)
            {
                right = 1;
                left = right - newW;
            }

            if (top < 0)
            {
                top = 0;
                bottom = top + newH;
            }

            if (bottom > 1)
            {
                bottom = 1;
                top = bottom - newH;
            }

            Rect fixedZoom = new Rect(left, top, right - left, bottom - top);
            return fixedZoom;
        }
        
		/// <summary>
		/// Returns the largest square centered in the viewport, or Rect.Empty for an empty input.
		/// The offset is truncated to whole pixels before halving: 1000 by 600 gives an offset of
		/// 200 and a 600 by 600 square; 1001 by 600 gives 401, halved by integer division to 200.
		/// </summary>
		protected override Rect ComputeEffectiveViewport(Rect viewportRect)
        {
            base.ComputeEffectiveViewport(this.ViewportRect );
			if (viewportRect.IsEmpty)
				return Rect.Empty;

            Rect effectiveViewport;
            if (viewportRect.Width > viewportRect.Height)
            {
                int diffX = (int)(viewportRect.Width - viewportRect.Height) / 2;

                effectiveViewport = new Rect(
                    viewportRect.Left + diffX,
                    viewportRect.Top,
                    viewportRect.Height,
                    viewportRect.Height);
            }
            else
            {
                int diffY = (int)(viewportRect.Height - viewportRect.Width) / 2;

                effectiveViewport = new Rect(
                     viewportRect.Left,
                     viewportRect.Top + diffY,
                     viewportRect.Width,
                     viewportRect.Width);
            }
            return effectiveViewport;
        }

        /// <summary>
        /// Internal access to the same square computation.
        /// </summary>
        internal Rect GetEffectiveViewport(Rect viewportRect)
        {
            return this.ComputeEffectiveViewport(viewportRect);
        }
        #endregion

        #region Overrides

        /// <summary>
        /// The map's view type; OnViewCreated keeps a typed reference to it.
        /// </summary>
        protected override SeriesViewerView CreateView()
        {
            return new XamGeographicMapView(this);
        }


        #region Axis

        /// <summary>
        /// A null axis is ignored.
        /// </summary>
        private void InitializeAxis(Axis axis)
        {
            if (axis != null)
            {
                axis.SeriesViewer = this;
            }
        }

        #endregion // Axis

        protected override void OnViewCreated(SeriesViewerView view)
        {
            base.OnViewCreated(view);


            // Every call into XamGeographicMapView goes through this reference, so the cast
            // requires the view from CreateView.
            this.XamGeographicMapView = (XamGeographicMapView)view;
        }

        /// <summary>
        /// Supplies the map-specific UI Automation peer.
        /// </summary>
        protected override AutomationPeer OnCreateAutomationPeer()
        {
            return new XamGeographicMapAutomationPeer(this);
        }

        /// <summary>
        /// Order matters: axes take the new viewport first, the window then slides back to the peg
        /// if the area really changed, world bounds are reapplied, and finally a pending geographic
        /// zoom is applied now that the viewport may be ready.
        /// </summary>
        protected override void ProcessPlotAreaSizeChanged(Rect oldGridAreaRect, Rect newGridAreaRect)
        {
            base.ProcessPlotAreaSizeChanged(oldGridAreaRect, newGridAreaRect);
            
            this.UpdateAxisViewport(this.XAxis);
            this.UpdateAxisViewport(this.YAxis);
            
            
            if (oldGridAreaRect != newGridAreaRect)
                this.SlideActualWindowRectToGeographicPeg();

            if (this.UseWorldRectForZoomBounds)
                this.ActualWindowRect = this.CalculateActualWindowRect();

            ZoomImmediate();
        }

        #region WindowScale
        
        /// <summary>
        /// Default NaN; a change copies the value into ActualWindowScale.
        /// </summary>
        internal const string WindowScalePropertyName = "WindowScale";

        /// <summary>
        /// Identifies the <see cref="WindowScale"/> dependency property.
        /// </summary>
        /// <seealso cref="WindowScale"/>
        public static readonly
        DependencyProperty WindowScaleProperty = DependencyProperty.Register(WindowScalePropertyName,
            typeof(double), typeof(XamGeographicMap), new PropertyMetadata(double.NaN, (sender, e) =>
            {
                (sender as XamGeographicMap).RaisePropertyChanged(XamGeographicMap.WindowScalePropertyName, e.OldValue, e.NewValue);
            }));


        /// <summary>
        /// The widget default of 1 differs from the dependency property default of NaN.
        /// </summary>
        [WidgetDefaultNumber(1)]
        public double WindowScale
        {
            get { return (double)this.GetValue(WindowScaleProperty); }
            set { this.SetValue(WindowScaleProperty, value); }
        }
        
        #endregion // WindowScale

        internal const string ActualWindowScalePropertyName = "ActualWindowScale";

        /// <summary>
        /// Starts at 1, meaning the full window.
        /// </summary>
        private double _actualWindowScale = 1;

        public double ActualWindowScale
        {
            get
            {
                return _actualWindowScale;
            }
            // Raises a change on every set, even with an equal value, and that change asks for a
            // window update unless SuspendWindowRect is set.
            protected set
            {
                double oldValue = _actualWindowScale;

                _actualWindowScale = value;
                this.RaisePropertyChanged(ActualWindowScalePropertyName,oldValue,_actualWindowScale);

            }
        }

        /// <summary>
        /// Both directions share one scale because zoom keeps a fixed aspect.
        /// </summary>
        public override double GetActualWindowScaleHorizontal()
        {
            return ActualWindowScale;
        }

        public override double GetActualWindowScaleVertical()
        {
            return ActualWindowScale;
        }

       

        /// <summary>
        /// The scale is the smaller side of ActualWindowRect; a window 0.25 wide and 0.5 tall gives
        /// 0.25.
        /// </summary>
        protected override void UpdateAcutalWindowProperties()
        {
            base.UpdateAcutalWindowProperties();

            double actualWindowScale = Math.Min(
                          this.ActualWindowRect.Width,
                          this.ActualWindowRect.Height);
            this.ActualWindowScale = actualWindowScale;
        }

        /// <summary>
        /// Reads the cached flag, not the dependency property.
        /// </summary>
        protected override bool ShouldHorizontalWrap()
        {
            return this.CachedIsHorizontalWrappingEnabled;
        }

        /// <summary>
        /// Auto becomes None while wrapping is on, so the window is not held inside the world;
        /// otherwise the set mode is returned, Auto included.
        /// </summary>
        protected override ZoomCoercionMode ResolveZoomCoercionMode()
        {
            if (this.ZoomCoercionMode == ZoomCoercionMode.Auto && this.IsHorizontalWrappingEnabled)
                return ZoomCoercionMode.None;

            return this.ZoomCoercionMode;
        }

        /// <summary>
        /// Base handling runs first, then the changed property name picks the reaction below; names
        /// not listed get none here.
        /// </summary>
        protected override void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);
            switch (propertyName)
            {   
                case XamGeographicMap.ZoomablePropertyName:
                    this.UpdateOverviewPlusDetailPaneControlPanelVisibility();
                    break;
                case "MarkerAutomaticBehavior":
                    // Each series is notified that its indexed properties may have changed.
                    foreach (Series series in this.Series)
                        series.NotifyIndexedPropertiesChanged();
                    break;
                case "ZoomCoercionMode":
                    // The coercion mode decides whether PadGeographicRect slides the world back
                    // into range, so ActualWorldRect is recomputed.
                    this.InvalidateActualWorldRect();
                    break;
                case "WindowRect":
                    // Any WindowRect change, including the write-back in
                    // CalculateActualWindowRect, recaptures the peg.
                    this.UpdateGeographicPeg();
                    break;
                case BackgroundTilingModePropertyName:
                    // Pushes the resolved mode to the imagery as a wrapping flag: only Wrapped
                    // turns it on.
                    this.CachedBackgroundTilingMode = this.ResolveBackgroundTilingMode();

                    if (this.BackgroundImagery != null)
					{
						this.BackgroundImagery.IsHorizontalWrappingEnabled = this.CachedBackgroundTilingMode == MapBackgroundTilingMode.Wrapped;
					}
                    break;
                case IsHorizontalWrappingEnabledPropertyName:
                    // The cache must be updated first because ResolveBackgroundTilingMode reads
                    // it.
                    this.CachedIsHorizontalWrappingEnabled = this.IsHorizontalWrappingEnabled;
                    this.CachedBackgroundTilingMode = this.ResolveBackgroundTilingMode();
                    this.CachedZoomCoercionMode = this.ResolveZoomCoercionMode();


                    if (this.BackgroundImagery != null)
                    {
                        this.BackgroundImagery.IsHorizontalWrappingEnabled = this.CachedBackgroundTilingMode == MapBackgroundTilingMode.Wrapped;
                    }
                    break;
                case UseWorldRectForZoomBoundsPropertyName:
                    // Applies or removes the world bounds at once.
                    this.ActualWindowRect = this.CalculateActualWindowRect();
                    break;
                case XamGeographicMap.BackgroundContentPropertyName:
                    if (this.BackgroundImagery != null)
                    {
                        // BackgroundImagery still holds the old imagery here, so it is
                        // unsubscribed and released as deferral handler before being replaced.
                        this.BackgroundImagery.ImageTilesReady -= this.msi_ImageTilesReady;
                        this.BackgroundImagery.DeferralHandler = null;
                    }

                    // Non-imagery content gives null, and the imagery-specific steps below are
                    // skipped.
                    this.BackgroundImagery = this.BackgroundContent as GeographicMapImagery;

                    if (this.BackgroundImagery != null)
                    {
                        this.BackgroundImagery.ImageTilesReady += this.msi_ImageTilesReady;
                        // Explicitly cast to the interface this class implements, so the imagery
                        // calls back through Register, UnRegister and DeferredRefresh.
                        this.BackgroundImagery.DeferralHandler = (IMapRenderDeferralHandler)this;
                        this.BackgroundImagery.IsHorizontalWrappingEnabled = this.CachedBackgroundTilingMode == MapBackgroundTilingMode.Wrapped;
                    }
                    
                    // The view gets both values cast to imagery, null for any other content, and
                    // is told even when the new content is not imagery.
                    this.XamGeographicMapView.OnBackgroundImageryProvided(oldValue as GeographicMapImagery, newValue as GeographicMapImagery);

                    if (this.BackgroundImagery != null)
                    {
                        // After the view has the imagery, the imagery gets its map, the current
                        // window and the scaling ratio.
                        this.BackgroundImagery.GeographicMap = this;
                        this.XamGeographicMapView.ActualWindowRectUpdated(this.ActualWindowRect);
                        this.XamGeographicMapView.PixelScalingRatioChanged(this.ActualPixelScalingRatio);
                    }

                    break;

                case XamGeographicMap.YAxisPropertyName:
                case XamGeographicMap.XAxisPropertyName:

                    // Old axis detached, new one attached; either may be null.
                    UnInitializeAxis((Axis)oldValue);
                    InitializeAxis((Axis)newValue);
                    break;
                case WorldRectPropertyName:                    
                    // Unless suppressed, zoom returns to the full window. The steps after it run
                    // in dependency order: ActualWorldRect first, axis ranges from it, then the
                    // peg, the clamped window and a background refresh.
                    if (!this.SuppressZoomResetOnWorldRectChange)
                        this.WindowRect = _unitRect;

                    this.InvalidateActualWorldRect();
                    this.UpdateAxisRange();
                    this.UpdateGeographicPeg();
                    this.ActualWindowRect = this.CalculateActualWindowRect();
                    this.XamGeographicMapView.BackgroundContentNeedsRefresh();
                    break;
                case "ActualWindowRect":
                    // Forwards the new window to the view.
                    this.XamGeographicMapView.ActualWindowRectUpdated(this.ActualWindowRect);
                    break;
                case "ActualWorldRect":
                    // Each series re-renders against the new world.
                    foreach (Series series in this.Series)
                        series.RenderSeries(false);
                    break;
                case WindowScalePropertyName:                    
                    this.ActualWindowScale = this.WindowScale;
                    break;
                case ActualWindowScalePropertyName:
                    // Skipped while SuspendWindowRect is set; otherwise the window is rebuilt from
                    // the horizontal and vertical scale, both equal to ActualWindowScale.
                    if (!this.SuspendWindowRect)
						this.UpdateWindowRect(this.GetActualWindowScaleHorizontal(), this.GetActualWindowScaleVertical());
                    break;
                case "ActualPixelScalingRatio":
                    // Forwards the new ratio to the view.
                    this.XamGeographicMapView.PixelScalingRatioChanged(this.ActualPixelScalingRatio);
                    break;
                case "WindowRectMinWidth":
                case "WindowRectMinHeight":
                    // Either property sets both actual minimums to the same value, so the one set
                    // last wins; NaN or infinity falls back to 5e-06. Example: MinWidth 0.01 then
                    // MinHeight NaN leaves both at 5e-06.
                    double value = (double)newValue;

                    if (double.IsNaN(value) || double.IsInfinity(value))
                    {
                        this.ActualWindowRectMinWidth = 5e-06;
                        this.ActualWindowRectMinHeight = 5e-06;
                    }
                    else
                    {
                        this.ActualWindowRectMinWidth = value;
                        this.ActualWindowRectMinHeight = value;
                    }
                    break;
            }
        }

        /// <summary>
        /// Notifies attached listeners when image tiles have been 
        /// received and loaded into the map.
        /// </summary>
        [WidgetHighFrequencyEvent]
        public event EventHandler<EventArgs> ImageTilesReady;

        /// <summary>
        /// Re-raises the imagery's event with the map as sender and new empty arguments.
        /// </summary>
        void msi_ImageTilesReady(object sender, EventArgs e)
        {
            if (this.ImageTilesReady != null)
            {
                this.ImageTilesReady(this, new EventArgs());
            }
        }
        #endregion // Overrides

        #region Private Methods

        /// <summary>
        /// A null axis is ignored.
        /// </summary>
        private void UnInitializeAxis(Axis axis)
        {
            if (axis != null)
            {
                axis.SeriesViewer = null;
            }
        }

        /// <summary>
        /// Longitude range from the left and right of ActualWorldRect, latitude range from its top
        /// (southern) and bottom (northern), then both axes recompute their ranges.
        /// </summary>
        private void UpdateAxisRange()
        {
            if (this.XAxis != null)
            {
                this.XAxis.MinimumValue = this.ActualWorldRect.Left;
                this.XAxis.MaximumValue = this.ActualWorldRect.Right;
            }

            if (this.YAxis != null)
            {
                this.YAxis.MinimumValue = this.ActualWorldRect.Top;
                this.YAxis.MaximumValue = this.ActualWorldRect.Bottom;
            }

            this.XAxis.UpdateRange(true);
            this.YAxis.UpdateRange(true);
        }
        #endregion // Private Methods
        #endregion // Methods

        /// <summary>
        /// Set in OnViewCreated.
        /// </summary>
        [TSSuppressSynthesizedInitializer]
        internal XamGeographicMapView XamGeographicMapView { get; set; }

        /// <summary>
        /// Returns <see cref="Reveal.FontInfo"/> based on the primary or fallback <see cref="Control.FontFamily"/>
        /// </summary>
        /// <returns></returns>
        protected override Infragistics.Reveal.FontInfo GetFontInfo()
        {
            // Created once and then refreshed on every call from the control's current font
            // properties, so callers always get the same instance.
            if (null == this._fontInfo)
                this._fontInfo = new Infragistics.Reveal.FontInfo();
            this._fontInfo.FontFamily = this.FontFamily;
            this._fontInfo.FontSize = this.FontSize;
            this._fontInfo.FontStyle = this.FontStyle;
            this._fontInfo.FontStretch = this.FontStretch;
            this._fontInfo.FontWeight = this.FontWeight;
            return this._fontInfo;
        }
        private Infragistics.Reveal.FontInfo _fontInfo = null;

        #region Register

		/// <summary>
		/// Forwards to the base background-content registration with the source and its callback.
		/// </summary>
		[WFSuppressWidgetMember]
		[TSSuppressWidgetMember]
		public void Register( DependencyObject source, Action< bool > handler )
		{
			this.RegisterBackgroundContent( source, handler );
		} 
		#endregion //Register

		#region UnRegister

		/// <summary>
		/// Removes a source registered through Register.
		/// </summary>
		[WFSuppressWidgetMember]
		[TSSuppressWidgetMember]
		public void UnRegister( DependencyObject source )
		{
			this.UnRegisterBackgroundContent( source );
		} 
		#endregion //UnRegister

        #region Defer Content Refresh

        /// <summary>
        /// Forwards to the base deferred background refresh.
        /// </summary>
        public void DeferredRefresh()
        {
            this.DeferBackgroundRefresh();
        }

        #endregion // Defer Content Refresh

        #region Private/Internal

        /// <summary>
        /// Internal access to the base overview-plus-detail mobile-mode update.
        /// </summary>
        internal void DoUpdateOPDMobileMode(bool mobileMode)
        {
            this.UpdateOPDMobileMode(mobileMode);
        }

        #endregion

        /// <summary>
        /// Exports the x axis, then the y axis, then each series in order; content, central and
        /// plot areas are all the viewport rect.
        /// </summary>
        public Charts.VisualData.ChartVisualData ExportVisualData()
        {
            Charts.VisualData.ChartVisualData visualData = new Charts.VisualData.ChartVisualData();
            Charts.VisualData.AxisVisualData xAxisVisualData = this.XAxis.ExportVisualData();
            Charts.VisualData.AxisVisualData yAxisVisualData = this.YAxis.ExportVisualData();


            visualData.Axes.Add(xAxisVisualData);
            visualData.Axes.Add(yAxisVisualData);

            for (int i = 0; i < this.Series.Count; i++)
            {
                var tempSeries = this.Series[i];
                var tempSerieVisualData = tempSeries.ExportVisualData();
                visualData.Series.Add(tempSerieVisualData);
            }
            visualData.Name = this.Name;
            visualData.ContentArea = Reveal.RectData.FromRect(this.ViewportRect);
            visualData.CentralArea = Reveal.RectData.FromRect(this.ViewportRect);
            visualData.PlotArea = Reveal.RectData.FromRect(this.ViewportRect);

            return visualData;
        }

        /// <summary>
        /// The content viewport is the viewport itself; the effective viewport and window are not
        /// used.
        /// </summary>
        protected override Rect GetCurrentContentViewport(Rect viewportRect, Rect effectiveViewportRect, Rect windowRect)
        {
            return viewportRect;
        }




        internal void OnImageTilesReady()
        {
        }

        

        #region PendingZoomChange

        /// <summary>
        /// Geographic rect waiting to be zoomed to; Rect.Empty means no request is pending.
        /// </summary>
        protected Rect PendingZoomChange
        {
            get { return this._pendingZoomChange; }
            set { this._pendingZoomChange = value; }
        } Rect _pendingZoomChange = Rect.Empty;

        #endregion //PendingZoomChange

        #region ZoomToGeographic

        /// <summary>
        /// A later call replaces any request still pending; if the map is not ready yet,
        /// ProcessPlotAreaSizeChanged retries it.
        /// </summary>
        public void ZoomToGeographic(Rect geographic)
        {
            this.PendingZoomChange = geographic;
            ZoomImmediate();
            
        }
        #endregion //ZoomToGeographic
        #region ZoomImmediate

        /// <summary>
        /// Converts the pending rect with aspect padding and applies it through WindowNotify. The
        /// request is cleared before notifying, so it is applied once.
        /// </summary>
        void ZoomImmediate()
        {
            if (this.ZoomIsReady)
            {
                if (!this.PendingZoomChange.IsEmpty)
                {
                    Rect newZoom = this.GetZoomFromGeographic(this.PendingZoomChange);
                    this.PendingZoomChange = Rect.Empty;
                    this.WindowNotify(newZoom, false);
                }
            }
        }

        #endregion //ZoomImmediate

        #region ZoomIsReady

        /// <summary>
        /// Zooming needs both a viewport and a non-empty effective viewport;
        /// ComputeEffectiveViewport returns empty for an empty viewport.
        /// </summary>
        public bool ZoomIsReady
        {
            get
            {
                if (this.ViewportRect.IsEmpty)
                    return false;

                return !this.EffectiveViewport.IsEmpty;
            }
        }
        #endregion //ZoomIsReady

    }
}
