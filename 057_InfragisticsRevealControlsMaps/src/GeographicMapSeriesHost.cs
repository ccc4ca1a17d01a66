/*
 * Wraps an ordinary chart series so it can act as a geographic map series. A derived type supplies
 * the inner series through CreateSeries, which the constructor calls once and keeps as
 * HostedSeries. Most queries are forwarded to that inner series, including item lookup, values at
 * a point, bounding boxes, axes, markers and highlighting, with latitude and longitude member
 * paths renamed to Y and X. Property changes arrive in PropertyUpdatedOverride and are either
 * copied onto the hosted series or passed to the HostSeriesView made in CreateView.
 * VisibleFromScale shows or hides the hosted series as the current viewer's window width changes,
 * and rendering and export run the base first, then the hosted series.
 */
namespace Infragistics.Reveal.Controls.Maps
{
    using System.Collections.Generic;
    using System.Runtime.CompilerServices;
    using System.Windows;
    using Infragistics.Reveal.Controls.Charts;


    [TSImportModule("igniteui-core/PlatformConstants", "PlatformConstants")]
    [TSImportModule("igniteui-core/type", "TypeRegistrar")]
    public abstract class GeographicMapSeriesHost : Series
    {
        #region Members

        /// <summary>
        /// Placeholder series that will be cached.
        /// </summary>
        private Series _hostedSeries;

        /// <summary>
        /// Must equal the name registered for VisibleFromScaleProperty, because the switch in
        /// PropertyUpdatedOverride matches this constant against the changed property name; if the
        /// two differed, scale changes would no longer reapply visibility.
        /// </summary>
        private const string VisibleFromScalePropertyName = "VisibleFromScale";
        #endregion //Members

        #region Methods

        /// <summary>
        /// Called from the constructor, so an override runs before the derived type's own
        /// constructor body and cannot rely on fields that body sets. Its result becomes
        /// HostedSeries, which most members below use without a null check.
        /// </summary>
        protected abstract Series CreateSeries();

        #region Overrides

        public override void NotifyIndexedPropertiesChanged()
        {
            // The host is notified first, then the hosted series, so both refresh their indexed
            // data; the null check covers a host whose hosted series is absent.
            base.NotifyIndexedPropertiesChanged();
            if (HostedSeries != null)
            {
                HostedSeries.NotifyIndexedPropertiesChanged();
            }
        }

        #endregion //Overrides
        
        #endregion //Methods
        #region Properties
        #region Public Properties

        /// <summary>
        /// The only place in this code that assigns HostedSeries; going through the setter means
        /// OnHostedSeriesUpdated runs right away for the new series.
        /// </summary>
        public GeographicMapSeriesHost()
        {
            HostedSeries = CreateSeries();
        }

        #region Overrides
        /// <summary>
        /// Gets whether the series should be considered a geographic series.
        /// </summary>
        public override bool IsGeographic
        {
            get { return true; }
        }

        /// <summary>
        /// The resolved name is compared, not the raw argument. If ResolveMemberPath returns
        /// "LongitudeMemberPath", the hosted series is asked for "XMemberPath"; any other name
        /// passes through unchanged. After the first rename the name is "YMemberPath", so the
        /// second test cannot also match.
        /// </summary>
        public override object GetItemValue(object item, string memberPathName)
        {
            string name = this.ResolveMemberPath(memberPathName);
            if (name == "LatitudeMemberPath")
            {
                name = "YMemberPath";
            }
            if (name == "LongitudeMemberPath")
            {
                name = "XMemberPath";
            }

            return this.HostedSeries.GetItemValue(item, name);
        }

        /// <summary>
        /// Uses the same latitude-to-Y and longitude-to-X renaming as GetItemValue; the two
        /// mappings have to stay in step or item values and member paths would disagree.
        /// </summary>
        public override string GetMemberPathValue(string memberPathName)
        {
            string name = this.ResolveMemberPath(memberPathName);
            if (name == "LatitudeMemberPath")
            {
                name = "YMemberPath";
            }
            if (name == "LongitudeMemberPath")
            {
                name = "XMemberPath";
            }

            return this.HostedSeries.GetMemberPathValue(name);
        }

        /// <summary>
        /// The callout binding propagated from the hosting series into the hosted so that callouts are evaluated from the hosted series.
        /// </summary>
        protected override object CalloutBindingFormatter
        {
            // Both accessors act on HostedSeries, so a formatter assigned to the host is stored
            // on, and read back from, the inner series.
            get { return this.RetrieveBindingFormatter(this.HostedSeries); }
            set { this.AssignBindingFormatter(this.HostedSeries, value); }
        }

        public override bool GetVisiblePointsOfInterest(List<SeriesPointOfInterest> points, bool useValueAsLabel, bool useInterpolatedValueForLabel, int labelPrecision, bool forLegend)
        {
            // Points of interest, axes and the hosted-series lookup below all answer for the inner
            // series, which holds the data and geometry.
            return this.HostedSeries.GetVisiblePointsOfInterest(points, useValueAsLabel, useInterpolatedValueForLabel, labelPrecision, forLegend);
        }

        public override Axis[] GetAxes()
        {
            return this.HostedSeries.GetAxes();
        }

        protected override Series ResolveHostedSeries()
        {
            return this.HostedSeries;
        }

        #endregion //Overrides
        #endregion //Public Properties
        #region Internal Properties
        /// <summary>
        /// Assigned only through the private setter, which runs OnHostedSeriesUpdated only when the
        /// reference changes; reassigning the same instance neither disables cursor events again
        /// nor renotifies the view.
        /// </summary>
        protected internal Series HostedSeries
        {
            get { return _hostedSeries; }
            private set
            {
                if (HostedSeries != value)
                {
                    _hostedSeries = value;
                    OnHostedSeriesUpdated();
                }
            }
        }

        /// <summary>
        /// Set in OnViewCreated from the created view, and null if that view is not a
        /// HostSeriesView; the HostView calls in PropertyUpdatedOverride dereference it directly.
        /// </summary>
        [TSSuppressSynthesizedInitializer]
        internal HostSeriesView HostView { get; set; }
        #endregion //Internal Properties
        #region Hosted Series Overrides

        public override bool HasMarkers
        {
            get
            {
                return this.HostedSeries.HasMarkers;
            }
        }

        /// <summary>
        /// Virtual so derived hosts can add work; an override that skips this base call leaves
        /// cursor events enabled on the hosted series and the view unaware of the new series.
        /// </summary>
        protected virtual void OnHostedSeriesUpdated()
        {
            // Hook the cursor related items on the hosted series to prevent double notification.
            //
            this.DisableCursorEventsForSeries(this.HostedSeries);

            this.HostView.OnHostedSeriesUpdated();
        }

        // Since the hosted attributes may use a different owner for the hit testing, we need to adjust the 
        // series when calling the base implementation.
        //
        protected override HighlightingInfo GetHighlightingInfo(object item, Point world, bool forceFullRange)
        {
            return base.GetSeriesHighlightingInfo(this.HostedSeries, item, world, forceFullRange);
        }
        /// <summary>
        /// As with GetHighlightingInfo, the base marker helper is given the hosted series so marker
        /// hit testing runs against the series that draws the markers.
        /// </summary>
        protected override HighlightingInfo GetMarkerHighlightingInfo(object item, Point world, bool forceFullRange)
        {
            return base.GetSeriesMarkerHighlightingInfo(this.HostedSeries, item, world, forceFullRange);
        }

        /// <summary>
        /// Uses the base item lookup, but against the hosted series, so the returned item comes
        /// from its data.
        /// </summary>
        public override object GetItem(Point world)
        {
            return base.GetSeriesItem(this.HostedSeries, world);
        }

        /// <summary>
        /// This and the following point and pixel queries pass their arguments to the hosted series
        /// unchanged and return its answer as the host's own.
        /// </summary>
        public override int GetPreviousOrExactIndex(Point world, bool skipUnknowns)
        {
            return HostedSeries.GetPreviousOrExactIndex(world, skipUnknowns);
        }

        public override int GetNextOrExactIndex(Point world, bool skipUnknowns)
        {
            return HostedSeries.GetNextOrExactIndex(world, skipUnknowns);
        }

        public override double GetSeriesValue(Point world, bool useInterpolation, bool skipUnknowns)
        {
            return HostedSeries.GetSeriesValue(world, useInterpolation, skipUnknowns);
        }

        [TreatAsPX]
        public override Point GetSeriesValuePosition(Point world, bool useInterpolation, bool skipUnknowns)
        {
            return HostedSeries.GetSeriesValuePosition(world, useInterpolation, skipUnknowns);
        }
        public override Rect GetSeriesValueBoundingBox(Point world)
        {
            return this.HostedSeries.GetSeriesValueBoundingBox(world);
        }

        [JAVASuppressWidgetMember, TSSuppressWidgetMember, WFSuppressWidgetMember, SwiftSuppressWidgetMember]
        public override Rect[] GetSeriesValueFineGrainedBoundingBoxes(Point world)
        {
            return this.HostedSeries.GetSeriesValueFineGrainedBoundingBoxes(world);
        }

        [TSSuppressWidgetMember, SwiftSuppressWidgetMember, JAVASuppressWidgetMember]
        public override Rect GetSeriesValueBoundingBoxFromSeriesPixel([TreatAsPX]Point pixelPosition)
        {
            return this.HostedSeries.GetSeriesValueBoundingBoxFromSeriesPixel(pixelPosition);
        }

        [JAVASuppressWidgetMember, TSSuppressWidgetMember, SwiftSuppressWidgetMember, WFSuppressWidgetMember]
        public override Rect[] GetSeriesValueFineGrainedBoundingBoxesFromSeriesPixel([TreatAsPX]Point pixelPosition)
        {
            return this.HostedSeries.GetSeriesValueFineGrainedBoundingBoxesFromSeriesPixel(pixelPosition);
        }

        public override Rect GetSeriesValueMarkerBoundingBox(Point world)
        {
            return this.HostedSeries.GetSeriesValueMarkerBoundingBox(world);
        }

        [TSSuppressWidgetMember, SwiftSuppressWidgetMember, JAVASuppressWidgetMember]
        public override Rect GetSeriesValueMarkerBoundingBoxFromSeriesPixel([TreatAsPX]Point pixelPosition)
        {
            return this.HostedSeries.GetSeriesValueMarkerBoundingBoxFromSeriesPixel(pixelPosition);
        }

        public override double GetSeriesHighValue(Point world, bool useInterpolation, bool skipUnknowns)
        {
            return this.HostedSeries.GetSeriesHighValue(world, useInterpolation, skipUnknowns);
        }

        [TreatAsPX]
        public override Point GetSeriesHighValuePosition(Point world, bool useInterpolation, bool skipUnknowns)
        {
            return this.HostedSeries.GetSeriesHighValuePosition(world, useInterpolation, skipUnknowns);
        }

        /// <summary>
        /// Goes through this.GetSeriesValue, so for the same point and flags it returns the same
        /// number as GetSeriesValue, the hosted series' main value.
        /// </summary>
        public override double GetSeriesLowValue(Point world, bool useInterpolation, bool skipUnknowns)
        {
            return this.GetSeriesValue(world, useInterpolation, skipUnknowns);
        }

        [TreatAsPX]
        public override Point GetSeriesLowValuePosition(Point world, bool useInterpolation, bool skipUnknowns)
        {
            return this.HostedSeries.GetSeriesLowValuePosition(world, useInterpolation, skipUnknowns);
        }

        [TreatAsPX]
        public override Point GetSeriesValuePositionFromSeriesPixel([TreatAsPX]Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return this.HostedSeries.GetSeriesValuePositionFromSeriesPixel(mouse, useInterpolation, skipUnknowns);
        }

        public override double GetSeriesValueFromSeriesPixel([TreatAsPX]Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return this.HostedSeries.GetSeriesValueFromSeriesPixel(mouse, useInterpolation, skipUnknowns);
        }

        [TreatAsPX, TSSuppressWidgetMember, JAVASuppressWidgetMember, SwiftSuppressWidgetMember]
        public override Point GetSeriesHighValuePositionFromSeriesPixel([TreatAsPX]Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return this.HostedSeries.GetSeriesHighValuePositionFromSeriesPixel(mouse, useInterpolation, skipUnknowns);
        }

        [TSSuppressWidgetMember, JAVASuppressWidgetMember, SwiftSuppressWidgetMember]
        public override double GetSeriesHighValueFromSeriesPixel([TreatAsPX]Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return this.HostedSeries.GetSeriesHighValueFromSeriesPixel(mouse, useInterpolation, skipUnknowns);
        }

        [TreatAsPX, TSSuppressWidgetMember, JAVASuppressWidgetMember, SwiftSuppressWidgetMember]
        public override Point GetSeriesLowValuePositionFromSeriesPixel([TreatAsPX]Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return this.HostedSeries.GetSeriesLowValuePositionFromSeriesPixel(mouse, useInterpolation, skipUnknowns);
        }

        [TSSuppressWidgetMember, JAVASuppressWidgetMember, SwiftSuppressWidgetMember]
        public override double GetSeriesLowValueFromSeriesPixel([TreatAsPX]Point mouse, bool useInterpolation, bool skipUnknowns)
        {
            return this.HostedSeries.GetSeriesLowValueFromSeriesPixel(mouse, useInterpolation, skipUnknowns);
        }

        [TSSuppressWidgetMember]
        public override int GetItemIndexFromSeriesPixel([TreatAsPX]Point mouse)
        {
            return HostedSeries.GetItemIndexFromSeriesPixel(mouse);
        }

        public override double GetItemSpan()
        {
            return HostedSeries.GetItemSpan();
        }

        [TSSuppressWidgetMember, SwiftSuppressWidgetMember, JAVASuppressWidgetMember]
        public override double GetExactItemIndexFromSeriesPixel([TreatAsPX]Point mouse)
        {
            return this.HostedSeries.GetExactItemIndexFromSeriesPixel(mouse);
        }

        [TSSuppressWidgetMember]
        public override object GetItemFromSeriesPixel([TreatAsPX]Point mouse)
        {
            return this.HostedSeries.GetItemFromSeriesPixel(mouse);
        }

        /// <summary>
        /// The view is a HostSeriesView bound to this host, and it receives the forwarded change
        /// notifications from PropertyUpdatedOverride.
        /// </summary>
        protected override SeriesView CreateView()
        {
            return new HostSeriesView(this);
        }

        protected override void OnViewCreated(SeriesView view)
        {
            base.OnViewCreated(view);
            // Caches the view typed as HostSeriesView so the property handlers can reach it
            // without casting each time.
            this.HostView = view as HostSeriesView;
        }
        #endregion // Hosted Series Overrides

        #endregion //Properties
        #region Additional Properties

        #region VisibleFromScale

        /// <summary>
        /// Default is 1. The change callback raises "VisibleFromScale", which
        /// PropertyUpdatedOverride handles by recomputing the hosted series' visibility.
        /// </summary>
        public static readonly DependencyProperty VisibleFromScaleProperty = DependencyProperty.Register("VisibleFromScale",
            typeof(double), typeof(GeographicMapSeriesHost), new PropertyMetadata((double)1, (sender, e) =>
            {
                ((GeographicMapSeriesHost)sender).RaisePropertyChanged("VisibleFromScale",
                    e.OldValue, e.NewValue);
            }));
        /// <summary>
        /// Returns or sets the minimum scale at which the series is visible in the viewport.
        /// </summary>
        [WidgetDefaultNumber( 1d)]
        public double VisibleFromScale
        {
            get { return (double)this.GetValue(VisibleFromScaleProperty); }
            set { this.SetValue(VisibleFromScaleProperty, value); }
        }

        #endregion // VisibleFromScale

        #endregion // Additional Properties

        #region PropertyUpdated
        protected override void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
        {
            // The base implementation runs first; the cases below then keep the hosted series and
            // HostView consistent with the host's changed property.
            base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);

            switch (propertyName)
            {
                case "SeriesViewer":
                    {
                        // The hosted series follows the host's viewer. The window-change handler
                        // then moves from the old viewer to the new one, so only the current
                        // viewer's zoom toggles visibility; without the removal a detached viewer
                        // would keep changing it.
                        this.HostedSeries.SeriesViewer = this.SeriesViewer;

                        
                        SeriesViewer oldViewer = oldValue as SeriesViewer;
                        if (oldViewer != null)
                        {
                            oldViewer.ActualWindowRectChanged -= this.SeriesViewer_ActualWindowRectChanged;
                        }

                        if (this.SeriesViewer != null)
                            this.SeriesViewer.ActualWindowRectChanged += this.SeriesViewer_ActualWindowRectChanged;

                        // Reapplied at once because the new viewer may already show a window wider
                        // or narrower than the threshold.
                        this.ApplyVisibleFromScale();
                        break;
                    }

                case "SyncLink":
                    // SyncLink, Index and Title are copied straight onto the hosted series, while
                    // brush, outline, opacity and similar visual settings go to HostView.
                    this.HostedSeries.SyncLink = this.SyncLink;
                    break;
                case VisibleFromScalePropertyName:
                    {
                        this.ApplyVisibleFromScale();
                        break;
                    }
                case "Index":
                    this.HostedSeries.Index = this.Index;
                    break;
                case "ItemsSource":
                    // Items source changes go to the view rather than being copied onto the hosted
                    // series here.
                    this.HostView.OnItemsSourceUpdated();
                    break;
                case "Resolution":
                    this.HostView.OnResolutionUpdated();
                    break;
                case "TransitionDuration":
                    this.HostView.OnTransitionDurationUpdated();
                    break;
                case "Opacity":
                    this.HostView.OnOpacityUpdated();
                    break;
                case "Visibility":
                    {
                        Series series = this.HostedSeries;
                        // ApplyVisibleFromScale also writes the hosted series' Visibility, so
                        // whichever of the two runs last decides whether the series shows.
                        series.Visibility = this.Visibility;
                        break;
                    }
                case "MouseOverEnabled":
                    {
                        Series series = this.HostedSeries;
                        
                        // Copied so mouse-over behavior on the inner series matches the host's
                        // setting.
                        series.MouseOverEnabled = this.MouseOverEnabled;
                        break;
                    }
                case "Thickness":
                    this.HostView.OnThicknessUpdated();
                    break;
                case "Brush":
                    this.HostView.OnBrushUpdated();
                    break;
                case "Outline":
                    this.HostView.OnOutlineUpdated();
                    break;
                case "ActualBrush":
                    this.HostView.OnActualBrushUpdated();
                    break;
                case "ActualOutline":
                    this.HostView.OnActualOutlineUpdated();
                    break;
                case "MarkerFillOpacity":
                    // A NaN opacity is not forwarded to the view. Returning here has the same
                    // effect as breaking, since nothing follows the switch.
                    if (double.IsNaN(this.MarkerFillOpacity))
                    { 
                        return;
                    }
                    this.HostView.OnMarkerFillOpacityUpdated();
                    break;
                case "AreaFillOpacity":
                    // Same NaN rule as MarkerFillOpacity: the view is told only about a real
                    // opacity value.
                    if (double.IsNaN(this.AreaFillOpacity))
                    {
                        return;
                    }
                    this.HostView.OnAreaFillOpacityUpdated();
                    break;
                case "OutlineMode":
                    this.HostView.OnOutlineModeUpdated();
                    break;
                case "ShowDefaultTooltip":
                    this.HostView.OnShowDefaultTooltipUpdated();
                    break;
                case "Title":
                    this.HostedSeries.Title = this.Title;
                    break;
                case "LegendItemBadgeMode":
                    this.HostView.OnLegendItemBadgeModeUpdated();
                    break;
                case "LegendItemBadgeShape":
                    this.HostView.OnLegendItemBadgeShapeUpdated();
                    break;
            }
        }
        #endregion // PropertyUpdated

        /// <summary>
        /// Compares the width of the viewer's current window with VisibleFromScale and collapses
        /// the hosted series when the window is wider, showing it otherwise. It does nothing
        /// without a viewer or a hosted series.
        /// </summary>
        private void ApplyVisibleFromScale()
        {
            if (null == this.SeriesViewer || null == this.HostedSeries)
                return;

            // A NaN threshold switches the rule off, leaving the hosted series' visibility as last
            // set.
            if (!double.IsNaN(this.VisibleFromScale))
            {
                double windowWidth = this.SeriesViewer.ActualWindowRect.Width;
                // With VisibleFromScale 0.5, a window 0.8 wide collapses the series; zooming in to
                // a width of 0.4 shows it again. A width equal to 0.5 is not greater, so the
                // series is visible.
                if (windowWidth > this.VisibleFromScale)
                {
                    Series sr = this.HostedSeries;
                    Visibility v = Visibility.Collapsed;
                    sr.Visibility = v;
                }
                else
                {
                    Series sr = this.HostedSeries;
                    Visibility v = Visibility.Visible;
                    sr.Visibility = v;
                }
            }
        }

        /// <summary>
        /// Attached only to the current viewer in PropertyUpdatedOverride, so each window change on
        /// that viewer reapplies the scale rule.
        /// </summary>
        private void SeriesViewer_ActualWindowRectChanged(object sender, RectChangedEventArgs e)
        {
            this.ApplyVisibleFromScale();
        }

        #region Rendering Overrides

        public override void RenderSeries(bool animate)
        {
            // The host renders first, then the hosted series with the same animate flag; the null
            // check covers a missing hosted series.
            base.RenderSeries(animate);

            if (null != this.HostedSeries)
                this.HostedSeries.RenderSeries(animate);
        }

        public override void RenderAlternateView(Rect viewportRect, Rect windowRect, RenderSurface surface, string viewIdentifier, double effectiveScalingRatio)
        {
            // No base call here: the alternate view is drawn only by the hosted series, onto the
            // surface supplied.
            if (null != this.HostedSeries)
                this.HostedSeries.RenderAlternateView(viewportRect, windowRect, surface, viewIdentifier, effectiveScalingRatio);
        }

        #endregion // Rendering Overrides

        #region Exporting

        protected override void ExportVisualDataOverride(object svd)
        {
            // The host's own visual data is exported first, then the hosted series' export is
            // merged into the same object through CopyVisualData.
            base.ExportVisualDataOverride(svd);

            if (null != this.HostedSeries)
            {
                var hostedVisualData = this.HostedSeries.ExportVisualData();
                this.CopyVisualData(svd, hostedVisualData);
            }
        }
        #endregion // Exporting
    }
}
