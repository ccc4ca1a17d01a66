/*
 * Serves as the view for a GeographicMapSeriesHost and passes its work on to the series that host
 * wraps. AttachUI attaches the hosted series' own view to the same canvas as this view, so both
 * draw into one root canvas. OnHostedSeriesUpdated binds a fixed set of the hosted series'
 * properties to the same-named properties on the host, so values set on the host reach the hosted
 * series. The host's HostedSeries, and for AttachUI its View, must be set before either method
 * runs, or the call throws a null reference.
 */
namespace Infragistics.Reveal.Controls.Maps
{
    using System;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Windows;
    using System.Windows.Automation.Peers;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Data;
    using Infragistics.Reveal.Controls.Charts;

    /// <summary>
    /// A <see cref="SeriesView"/>-derived view class for the <see cref="GeographicMapSeriesHost"/> class.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class HostSeriesView : SeriesView
    {
        /// <summary>
        /// Creates a new instance of the <see cref="HostSeriesView"/> class.
        /// </summary>
        /// <param name="model">The <see cref="GeographicMapSeriesHost"/> instance associated with this view.</param>
        public HostSeriesView(GeographicMapSeriesHost model)
            : base(model)
        {
            this.HostModel = model;
        }
        /// <summary>
        /// Typed as GeographicMapSeriesHost so the view can reach HostedSeries and
        /// LegendItemVisibility directly; it is set once, in the constructor.
        /// </summary>
        private GeographicMapSeriesHost HostModel { get; set; }

        /// <inheridoc />
        public override void AttachUI(Canvas rootCanvas)
        {
            // Base setup runs first so this view is attached before the hosted view is attached to
            // the same canvas.
            base.AttachUI(rootCanvas);
            this.HostModel.HostedSeries.View.AttachUI(rootCanvas);
        }

        /// <summary>
        /// Virtual so derived views can add bindings; calling it again replaces the earlier
        /// bindings on each property, because WPF SetBinding replaces any binding already on that
        /// property.
        /// </summary>
        internal virtual void OnHostedSeriesUpdated()
        {
            // Copied once rather than bound, so a later change to the host's LegendItemVisibility
            // is not carried over unless this method runs again.
            HostModel.HostedSeries.LegendItemVisibility = this.HostModel.LegendItemVisibility;
            // Each binding names the host as its Source, so the path resolves against the host and
            // not against the hosted series' DataContext.
            HostModel.HostedSeries.SetBinding(Series.ItemsSourceProperty, new Binding("ItemsSource") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.IndexProperty, new Binding("Index") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.BrushProperty, new Binding("Brush") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.OutlineProperty, new Binding("Outline") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.OutlineModeProperty, new Binding("OutlineMode") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.ThicknessProperty, new Binding("Thickness") { Source = this.HostModel });
            // The Actual* values are bound as well, so the hosted series shows the host's resolved
            // thickness, brush and outline rather than values it works out for itself.
            HostModel.HostedSeries.SetBinding(Series.ActualThicknessProperty, new Binding("ActualThickness") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.ActualBrushProperty, new Binding("ActualBrush") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.ActualOutlineProperty, new Binding("ActualOutline") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.AreaFillOpacityProperty, new Binding("AreaFillOpacity") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.MarkerFillOpacityProperty, new Binding("MarkerFillOpacity") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.ShowDefaultTooltipProperty, new Binding("ShowDefaultTooltip") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.LegendItemBadgeShapeProperty, new Binding("LegendItemBadgeShape") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.LegendItemBadgeModeProperty, new Binding("LegendItemBadgeMode") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.TransitionDurationProperty, new Binding("TransitionDuration") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.TransitionEasingFunctionProperty, new Binding("TransitionEasingFunction") { Source = this.HostModel });
            HostModel.HostedSeries.SetBinding(Series.ResolutionProperty, new Binding("Resolution") { Source = this.HostModel });
        }

        internal void OnItemsSourceUpdated()
        {
        }

        internal void OnResolutionUpdated()
        {
        }

        internal void OnTransitionDurationUpdated()
        {
        }

        internal void OnOpacityUpdated()
        {
        }

        internal void OnThicknessUpdated()
        {
        }

        internal void OnBrushUpdated()
        {
        }

        internal void OnOutlineUpdated()
        {
        }

        internal void OnActualBrushUpdated()
        {
        }

        internal void OnActualOutlineUpdated()
        {
        }

        internal void OnLegendItemBadgeModeUpdated()
        {
        }

        internal void OnLegendItemBadgeShapeUpdated()
        {
        }

        internal void OnAreaFillOpacityUpdated()
        {
        }

        internal void OnMarkerFillOpacityUpdated()
        {
        }

        internal void OnOutlineModeUpdated()
        {
        }

        internal void OnShowDefaultTooltipUpdated()
        {
        }
    }
}
