using System.Linq;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Controls;
using Infragistics.Controls.Charts;
using Infragistics.Controls.Charts.Util;
using Infragistics.Controls.Toolbar;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Infragistics.Collections;
using Infragistics.Controls.Charts.Primitives;
using ASP = System.Windows.Controls;


namespace Infragistics.Controls
{
    /// <summary>
    /// Base control for components that can be assigned to a SyncLink.
    /// </summary>
    public abstract partial class SeriesViewer : Control, INotifyPropertyChanged, ILegendOwner, IInternalLegendOwner, IDataLegendTarget, IToolbarTarget, ISupportsAnimation
    {
        #region Internal Properties

        /// <summary>
        /// Gets or sets a property to determine whether crosshair visibility change has been triggered programatically.
        /// </summary>
        internal bool IgnoreCrosshairVisibilityChange
        {
            // Set while the crosshair visibility is changed from code, so that change is not
            // counted as the user's choice.
            get;
            set;
        }

        /// <summary>
        /// Gets or sets a boolean to determine if the user manually set the crosshair visibility or not.
        /// </summary>
        internal bool UserSetCrosshairVisibility
        {
            // Records that the crosshair visibility came from the user rather than being set
            // internally.
            get;
            set;
        }

        #endregion // Internal Properties
      
        #region Public Properties

        /// <summary>
        /// Gets or sets whether the Overview + Detail Plus Pane will be displayed or not. Setting this to false will hide the OPDPane but will not remove it from the tree.
        /// </summary>
        [WidgetDefaultString("collapsed")]
        [WFSuppressWidgetMemberAttribute]
        [XamSuppressWidgetMemberAttribute]
        [UwpSuppressWidgetMemberAttribute]
        [JAVASuppressWidgetMemberAttribute]
        [TSSuppressWidgetMemberAttribute]
        [SwiftSuppressWidgetMember]
        [DartSuppressWidgetMemberAttribute]
        public Visibility OverviewPlusDetailPaneVisibility
        {
            get { return (Visibility)this.GetValue(SeriesViewer.OverviewPlusDetailPaneVisibilityProperty); }
            set { this.SetValue(SeriesViewer.OverviewPlusDetailPaneVisibilityProperty, value); }
        }
        #endregion // Public Properties

        #region Protected Properties

        /// <summary>
        /// Marks that the end of a zoom/pan is postponed until OnDeferredZoomPanEnding runs.
        /// </summary>
        internal void OnDeferZoomPanEnd()
        {
            _zoomPanEndIsDeferred = true;
        }

        /// <summary>
        /// Drops a pending deferral, so a later OnDeferredZoomPanEnding call does nothing.
        /// </summary>
        internal void OnDeferredZoomPanEndCancelled()
        {
            _zoomPanEndIsDeferred = false;
        }

        /// <summary>
        /// Raises ViewerManipulationEnding only when the end was deferred and a zoom/pan is still
        /// active. _zoomPanning is cleared before the event fires, so a handler sees the gesture as
        /// already ended.
        /// </summary>
        internal void OnDeferredZoomPanEnding()
        {
            if (_zoomPanEndIsDeferred)
            {
                if (_zoomPanning)
                {
                    _zoomPanning = false;

                    if (this.ViewerManipulationEnding != null)
                    {
                        SeriesViewerManipulationEventArgs e = new SeriesViewerManipulationEventArgs();
                        e.IsZoomPan = true;
                        this.ViewerManipulationEnding(this, e);
                    }

                    // Reset after the event so the next gesture starts with no manipulation
                    // recorded.
                    _manipulationOccurred = false;
                }
            }
        }

        /// <summary>
        /// Gets the manager of the Overview + Detail Plus Pane. Can be null.
        /// </summary>
        protected internal IOverviewPlusDetailPane OverviewPlusDetailPane
        {
            get
            {
                // Read through the view's components on each access. It may be null when no pane
                // exists.
                return this.View.GetComponentsFromView().OverviewPlusDetailPane;
            }
        }

        protected void UpdateOPDMobileMode(bool mobileMode)
        {
        }

        #endregion // Protected Properties
                

        #region OverviewPlusDetailPaneStyle

        /// <summary>
        /// Gets or sets the style to use for the <see cref="XamOverviewPlusDetailPane"/> used within the chart.
        /// </summary>
        /// <seealso cref="OverviewPlusDetailPaneStyleProperty"/>
        public Style OverviewPlusDetailPaneStyle
        {
            get { return this.GetValue(SeriesViewer.OverviewPlusDetailPaneStyleProperty) as Style; }
            set { this.SetValue(SeriesViewer.OverviewPlusDetailPaneStyleProperty, value); }
        }

        #endregion // OverviewPlusDetailPaneStyle

        #region OverviewPlusDetailPaneHorizontalAlignment

        /// <summary>
        /// Gets or sets the horizontal alignment of the <see cref="XamOverviewPlusDetailPane"/> within the chart.
        /// </summary>
        /// <seealso cref="OverviewPlusDetailPaneHorizontalAlignmentProperty"/>
        public HorizontalAlignment OverviewPlusDetailPaneHorizontalAlignment
        {
            get { return (HorizontalAlignment)this.GetValue(SeriesViewer.OverviewPlusDetailPaneHorizontalAlignmentProperty); }
            set { this.SetValue(SeriesViewer.OverviewPlusDetailPaneHorizontalAlignmentProperty, value); }
        }

        #endregion // OverviewPlusDetailPaneHorizontalAlignment

        #region OverviewPlusDetailPaneVerticalAlignment

        /// <summary>
        /// Gets or sets the vertical alignment of the <see cref="XamOverviewPlusDetailPane"/> within the chart.
        /// </summary>
        /// <seealso cref="OverviewPlusDetailPaneVerticalAlignmentProperty"/>
        public VerticalAlignment OverviewPlusDetailPaneVerticalAlignment
        {
            get { return (VerticalAlignment)this.GetValue(SeriesViewer.OverviewPlusDetailPaneVerticalAlignmentProperty); }
            set { this.SetValue(SeriesViewer.OverviewPlusDetailPaneVerticalAlignmentProperty, value); }
        }

        #endregion // OverviewPlusDetailPaneVerticalAlignment

        #region CrosshairVisibility

        /// <summary>
        /// Gets or sets the visibility of crosshair when set to anything but Visibility.Collapsed.
        /// </summary>
        /// <seealso cref="CrosshairVisibilityProperty"/>
        [WidgetDefaultString("collapsed")]
        public Visibility CrosshairVisibility
        {
            get { return (Visibility)this.GetValue(SeriesViewer.CrosshairVisibilityProperty); }
            set { this.SetValue(SeriesViewer.CrosshairVisibilityProperty, value); }
        }

        #endregion // CrosshairVisibility

        #region ZoomCoercionMode

        /// <summary>
        /// Gets or sets the mode for coercion of scaling.
        /// </summary>
        /// <seealso cref="ZoomCoercionModeProperty"/>
        [WidgetDefaultBoolean(false)]
        [WFSuppressWidgetMemberAttribute]
        [XamSuppressWidgetMemberAttribute]
        public ZoomCoercionMode ZoomCoercionMode
        {
            get { return (ZoomCoercionMode)this.GetValue(SeriesViewer.ZoomCoercionModeProperty); }
            set { this.SetValue(SeriesViewer.ZoomCoercionModeProperty, value); }
        }

        [SuppressWidgetMember]
        protected internal ZoomCoercionMode CachedZoomCoercionMode
        {
            get
            {
                return _cachedZoomCoercionMode;
            }
            set
            {
                _cachedZoomCoercionMode = value;
            }
        }

        /// <summary>
        /// Returns a ZoomCoersionMode that can be applied currently.
        /// </summary>
        protected internal virtual ZoomCoercionMode ResolveZoomCoercionMode()
        {
            // Off is never returned. It resolves to AxisConstrained, so callers always get a mode
            // that applies some constraint.
            if (this.ZoomCoercionMode == ZoomCoercionMode.Off)
            {
                return ZoomCoercionMode.AxisConstrained;
            }
            else
            {
                return this.ZoomCoercionMode;
            }
        }

        #endregion

        #region IsDragCrosshairEnabled

        /// <summary>
        /// Gets or sets whether crosshair should be allowed to be dragged by the user via the LeftMouseButton.
        /// </summary>
        /// <seealso cref="IsDragCrosshairEnabledProperty"/>
        [WidgetDefaultBoolean(false)]
        [WFSuppressWidgetMemberAttribute]
        [XamSuppressWidgetMemberAttribute]

        public bool IsDragCrosshairEnabled
        {
            get { return (bool)this.GetValue(SeriesViewer.IsDragCrosshairEnabledProperty); }
            set { this.SetValue(SeriesViewer.IsDragCrosshairEnabledProperty, value); }
        }

        #endregion // IsDragCrosshairEnabled

        #region CentralArea

        internal ChartAreaPanel CentralArea
        {
            get;
            private set;
        }

        /// <summary>
        /// Returns the central chart area, which is null until CentralArea is assigned.
        /// </summary>
        protected internal FrameworkElement GetChartRoot()
        {
            return this.CentralArea;
        }

        #endregion

        #region PlotAreaBorderBrush

        /// <summary>
        /// Gets or sets the brush used to paint the border.
        /// </summary>
        /// <seealso cref="PlotAreaBorderBrushProperty"/>
        [SuppressWidgetMember]
        public Brush PlotAreaBorderBrush
        {
            get { return (Brush)this.GetValue(SeriesViewer.PlotAreaBorderBrushProperty); }
            set { this.SetValue(SeriesViewer.PlotAreaBorderBrushProperty, value); }
        }

        #endregion // PlotAreaBorderBrush

        #region ActualPlotAreaBorderBrush

        /// <summary>
        /// Gets the actualchart brush used to paint the border.
        /// </summary>
        /// <seealso cref="ActualPlotAreaBorderBrushProperty"/>
        [SuppressWidgetMember]
        public Brush ActualPlotAreaBorderBrush
        {
            get { return (Brush)this.GetValue(SeriesViewer.ActualPlotAreaBorderBrushProperty); }
            internal set { this.SetValue(SeriesViewer.ActualPlotAreaBorderBrushProperty, value); }
        }

        /// <summary>
        /// The base class copies the plot area border brush unchanged. Overrides may resolve a
        /// different actual brush.
        /// </summary>
        protected internal virtual void UpdateActualPlotAreaBorderBrush()
        {

            this.ActualPlotAreaBorderBrush = this.PlotAreaBorderBrush;
        }

        #endregion // ActualPlotAreaBorderBrush

        #region PlotAreaBorderThickness

        /// <summary>
        /// Gets or sets the thickness of the border rendered around the chart plot area.
        /// </summary>
        /// <seealso cref="PlotAreaBorderThicknessProperty"/>
        public Thickness PlotAreaBorderThickness
        {
            get { return (Thickness)this.GetValue(SeriesViewer.PlotAreaBorderThicknessProperty); }
            set { this.SetValue(SeriesViewer.PlotAreaBorderThicknessProperty, value); }
        }

        #endregion // PlotAreaBorderThickness

        #region PlotAreaBackground

        /// <summary>
        /// Gets or sets the brush used to paint the chart plot area background.
        /// </summary>
        /// <seealso cref="PlotAreaBackgroundProperty"/>
        public Brush PlotAreaBackground
        {
            get { return (Brush)this.GetValue(SeriesViewer.PlotAreaBackgroundProperty); }
            set { this.SetValue(SeriesViewer.PlotAreaBackgroundProperty, value); }
        }

        #endregion // PlotAreaBackground

        #region PlotAreaMinWidth

        /// <summary>
        /// Gets or sets the plot area minimum width, in pixels.
        /// </summary>
        /// <seealso cref="PlotAreaMinWidthProperty"/>
        [SuppressWidgetMember]
        public double PlotAreaMinWidth
        {
            get { return (double)this.GetValue(SeriesViewer.PlotAreaMinWidthProperty); }
            set { this.SetValue(SeriesViewer.PlotAreaMinWidthProperty, value); }
        }

        #endregion // PlotAreaMinWidth

        #region PlotAreaMinHeight

        /// <summary>
        /// Gets or sets the plot area minimum height, in pixels.
        /// </summary>
        /// <seealso cref="PlotAreaMinHeightProperty"/>
        [SuppressWidgetMember]
        public double PlotAreaMinHeight
        {
            get { return (double)this.GetValue(SeriesViewer.PlotAreaMinHeightProperty); }
            set { this.SetValue(SeriesViewer.PlotAreaMinHeightProperty, value); }
        }

        #endregion // PlotAreaMinHeight
        
        #region Methods

        /// <summary>
        /// Annotations need an idle state, no pinch in progress and no crosshair suppression.
        /// </summary>
        internal virtual bool CanDisplayAnnotations()
        {
            return (this.State == InteractionState.None && !_pinching && !_suppressCrosshairChange);
        }

        /// <summary>
        /// With a sync link that has charts, annotations show only if this chart and every linked
        /// chart can show them. A single chart busy with a drag, pinch or suppressed crosshair
        /// blocks all of them. With no link, or an empty one, only this chart is checked.
        /// </summary>
        internal virtual bool AllCanDisplayAnnotations()
        {
            if (ActualSyncLink != null && ActualSyncLink.Charts.Count > 0)
            {
                // Checked first so a busy local chart returns early without walking the linked
                // charts.
                if (!CanDisplayAnnotations())
                {
                    return false;
                }

                for (int i = 0; i < ActualSyncLink.Charts.Count; i++)
                {
                    if (!ActualSyncLink.Charts[i].CanDisplayAnnotations())
                    {
                        return false;
                    }
                }
                
                return true;
            }

            return CanDisplayAnnotations();
        }
        #endregion // Methods

        #region Internal

        /// <summary>
        /// The window at the start of a selection. CancelManipulation restores it in immediate
        /// mode.
        /// </summary>
        internal Rect WindowRectAtStartOfWindowOperation
        {
            get;
            set;
        }

        /// <summary>
        /// Completes the current manipulation.
        /// </summary>
        public void CancelManipulation()
        {
            // Selecting and Dragging are handled in turn. Because the state is set to None in the
            // first block, at most one block runs per call.
            if (this.State == InteractionState.Selecting)
            {
                this.View.CancelMouseInteractions();
                this.State = InteractionState.None;
                this.OnZoomPanInteractionEnding();

                // An empty rect clears the selection preview.
                this.PreviewNotify(Rect.Empty, true);
                // In immediate mode the window was already moving during the selection, so it is
                // put back to where it was when the operation started.
                if (this.WindowResponse == WindowResponse.Immediate)
                {
                    this.WindowNotify(this.WindowRectAtStartOfWindowOperation, true);
                }
            }
            // A drag also leaves a visible path that has to be hidden before the preview is
            // cleared.
            if (this.State == InteractionState.Dragging)
            {
                this.View.CancelMouseInteractions();
                this.State = InteractionState.None;
                this.OnZoomPanInteractionEnding();

                this.View.HideDragPath();
                this.PreviewNotify(Rect.Empty, true);
            }

        }
        #endregion // Internal

        [DontObfuscateAttribute]
        void NotifyCrosshairUpdate()
        {
        }

        #region Protected Internal Methods

        /// <summary>
        /// Updates internal window rect information after a change from sources other than internal window functions.
        /// </summary>
        /// <param name="desiredWindowWidth">New window rect width requested by the change.</param>
        /// <param name="desiredWindowHeight">New window rect height requested by the change.</param>
        protected internal void UpdateWindowRect(double desiredWindowWidth, double desiredWindowHeight)
        {
            // Keeps the current position and changes only the size. The size is clamped into
            // [ActualWindowRectMin, 1] so zooming can't go past the minimum window or out beyond
            // the full range.
            double minWidth = this.ActualWindowRectMinWidth;
            double minHeight = this.ActualWindowRectMinHeight;

            this.WindowRect = new Rect(
                this.ActualWindowPositionHorizontal,
                this.ActualWindowPositionVertical,
                MathUtil.Clamp(desiredWindowWidth, minWidth, 1),
                MathUtil.Clamp(desiredWindowHeight, minHeight, 1));
        }

        /// <summary>
        /// Updates internal window rect information after a change from sources other than internal window functions.
        /// </summary>
        /// <param name="desiredWindowX">New window rect left requested by the change.</param>
        /// <param name="desiredWindowY">New window rect top requested by the change.</param>
        /// <param name="desiredWindowWidth">New window rect width requested by the change.</param>
        /// <param name="desiredWindowHeight">New window rect height requested by the change.</param>
        protected internal void UpdateWindowRect([SwiftMutableParameter] double desiredWindowX, [SwiftMutableParameter] double desiredWindowY, [SwiftMutableParameter] double desiredWindowWidth, [SwiftMutableParameter] double desiredWindowHeight)
        {
            // Each value arrives in the 0..1 fraction space of the full range. An X that isn't
            // plotable, is negative, or is 1 or more keeps the current horizontal position instead
            // of being clamped, because a left edge at 1 would leave no visible area.
            if (!MathUtil.IsPlotable(desiredWindowX) || desiredWindowX < 0 || desiredWindowX >= 1)
            {
                desiredWindowX = this.ActualWindowPositionHorizontal;
            }

            if (!MathUtil.IsPlotable(desiredWindowY) || desiredWindowY < 0 || desiredWindowY >= 1)
            {
                desiredWindowY = this.ActualWindowPositionVertical;
            }

            // An unplotable height or width falls back to the current window scale, which is 1 in
            // this base class, so NaN never reaches Clamp.
            if (!MathUtil.IsPlotable(desiredWindowHeight))
            {
                desiredWindowHeight = this.GetActualWindowScaleVertical();
            }

            if (!MathUtil.IsPlotable(desiredWindowWidth))
            {
                desiredWindowWidth = this.GetActualWindowScaleHorizontal();
            }

            double minWidth = this.ActualWindowRectMinWidth;
            double minHeight = this.ActualWindowRectMinHeight;

            // Width and height are clamped to [min, 1]. With a minimum of 0.0001, a desired width
            // of 0 becomes 0.0001 and a width of 3 becomes 1. The position isn't checked against
            // the size, so X + width may exceed 1.
            this.WindowRect = new Rect(
                desiredWindowX,
                desiredWindowY,
                MathUtil.Clamp(desiredWindowWidth, minWidth, 1),
                MathUtil.Clamp(desiredWindowHeight, minHeight, 1));
        }

        [WFSuppressWidgetMemberAttribute]
        [JAVASuppressWidgetMemberAttribute]
        public virtual double GetActualWindowScaleHorizontal()
        {
            // The base class reports full scale. UpdateWindowRect uses this as the fallback for an
            // unplotable width.
            return 1;
        }

        [WFSuppressWidgetMemberAttribute]
        [JAVASuppressWidgetMemberAttribute]
        public virtual double GetActualWindowScaleVertical()
        {
            // The base class reports full scale. UpdateWindowRect uses this as the fallback for an
            // unplotable height.
            return 1;
        }

        #endregion // Protected Internal Methods
        
        #region Private Methods

        /// <summary>
        /// Resolves the smallest window width as a fraction of the full range. An explicit positive
        /// WindowRectMinWidth wins. Otherwise WindowSizeMinWidth, given in pixels, is divided by
        /// the viewport width. For example, 50 px over a 500 px viewport gives 0.1. The result is
        /// always in (0, 1).
        /// </summary>
        private double ResolveActualWindowMinWidth()
        {
            // If WindowRectMinWidth is set use it
            if (this.WindowRectMinWidth > 0.0)
            {
                return this.WindowRectMinWidth;
            }
            else
            {
                Rect viewportRect = this.ViewportRect;

                bool isViewportPlotable = !viewportRect.IsEmpty && MathUtil.IsPlotable(viewportRect.Width);

                // Use WindowSizeMinWidth if positive and viewport width is finite non-zero.
                // With zero viewport width, we would return +infinity, because calculation involves division by zero.
                if (MathUtil.IsPlotable(this.WindowSizeMinWidth) && isViewportPlotable)
                {
                    // This division runs only when the viewport is non-empty and its width is
                    // plotable. A zero width would give +infinity here.
                    double calculationResult = this.WindowSizeMinWidth / viewportRect.Width;

                    // A positive non-zero value is a valid size, while everying else needs to be replaced with a default value.
                    if (calculationResult <= 0.0 || calculationResult >= 1.0)
                    {
                        calculationResult = 0.0001;
                    }

                    return calculationResult;
                }
                else
                {
                    // Used when no usable pixel minimum or viewport exists, so the minimum is
                    // never zero.
                    return 0.0001;
                }
            }
        }

        /// <summary>
        /// Mirrors ResolveActualWindowMinWidth for the vertical axis. An explicit
        /// WindowRectMinHeight wins. Otherwise the pixel minimum is divided by the viewport height,
        /// so 40 px over 400 px gives 0.1. The result is always in (0, 1).
        /// </summary>
        private double ResolveActualWindowMinHeight()
        {
            // if WindowRectMinHeight is set use it
            if (this.WindowRectMinHeight > 0.0)
            {
                return this.WindowRectMinHeight;
            }
            else
            {
                Rect viewportRect = this.ViewportRect;

                bool isViewportPlotable = !viewportRect.IsEmpty && MathUtil.IsPlotable(viewportRect.Height);

                // Use WindowSizeMinHeight if positive and viewport height is finite non-zero.
                // With zero viewport height, we would return +infinity, because calculation involves division by zero.
                if (MathUtil.IsPlotable(this.WindowSizeMinHeight) && isViewportPlotable)
                {
                    double calculationResult = this.WindowSizeMinHeight / viewportRect.Height;

                    //  A positive non-zero value is a valid size, while everying else needs to be replaced with a default value.
                    if (calculationResult <= 0.0 || calculationResult >= 1.0)
                    {
                        // Ratios of 0 or less, or 1 or more, fall back to 0.0001, as the width
                        // does.
                        calculationResult = 0.0001;
                    }

                    return calculationResult;
                }
                else
                {
                    return 0.0001;
                }
            }
        }

        #endregion // Private Methods
    }
}
