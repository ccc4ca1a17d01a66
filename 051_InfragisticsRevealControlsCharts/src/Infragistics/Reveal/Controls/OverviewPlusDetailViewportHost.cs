/*
 * Supplies viewport information from the overview+detail preview pane of a SeriesViewerView, not
 * from the chart's live viewport. The view is fixed at construction. Every query reads
 * OverviewPlusDetailPane.PreviewViewportdRect at call time, so results follow the pane's current
 * size. Map models get Rect.Empty for both viewports. For chart models, a non-empty effective or
 * content viewport is passed to GetScaledEffectiveViewport together with the preview rectangle and
 * the chart's ViewportRect.
 */
namespace Infragistics.Reveal.Controls
{
    #region Using directives

    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Windows;

    #endregion // Using directives

    /// <summary>
    /// This class implements the provider of viewport info for the overview+detail and detail legends.
    /// It uses the overview+detail preview viewport and viewport rectangle rather than the actual ones.
    /// </summary>
    internal class OverviewPlusDetailViewportHost : IProvidesViewport
    {
        internal OverviewPlusDetailViewportHost(SeriesViewerView view)
        {
            // Rejecting null here lets every later member dereference View without further checks.
            if (view == null)
            {
                throw new ArgumentNullException("view");
            }

            this.View = view;
        }

        internal SeriesViewerView View { get; private set; }

        #region IProvidesViewport Members

        public void GetViewInfo(out Rect viewportRect, out Rect windowRect)
        {
            viewportRect = this.View.OverviewPlusDetailPane.PreviewViewportdRect;
            // The window reported is the fixed SeriesViewer.StandardRect, not a window taken from
            // the chart.
            windowRect = SeriesViewer.StandardRect;
        }

        public Rect GetEffectiveViewport()
        {
            if (!this.View.Model.IsMap)
            {
                // Any model that is not a map is cast to XamDataChart, and a model of another type
                // makes this cast throw InvalidCastException.
                Controls.Charts.XamDataChart chart = (Controls.Charts.XamDataChart)this.View.Model;
                Rect viewportRect = this.View.OverviewPlusDetailPane.PreviewViewportdRect;
                // An empty effective viewport is returned unchanged, so callers still see an empty
                // Rect and GetScaledEffectiveViewport is not called.
                if (chart.EffectiveViewport.IsEmpty)
                {
                    return chart.EffectiveViewport;
                }
                else
                {
                    return chart.GetScaledEffectiveViewport(viewportRect, chart.ViewportRect, chart.EffectiveViewport);
                }
            }
            else
            {
                return Rect.Empty;
            }
        }

        public Rect GetMainContentViewport()
        {
            if (!this.View.Model.IsMap)
            {
                Controls.Charts.XamDataChart chart = (Controls.Charts.XamDataChart)this.View.Model;
                // This follows the same rule as GetEffectiveViewport: an empty content viewport
                // passes through without going to GetScaledEffectiveViewport.
                if (chart.ContentViewport.IsEmpty)
                {
                    return chart.ContentViewport;
                }
                else
                {
                    Rect viewportRect = this.View.OverviewPlusDetailPane.PreviewViewportdRect;
                    return chart.GetScaledEffectiveViewport(viewportRect, chart.ViewportRect, chart.ContentViewport);
                }
            }
            else
            {
                return Rect.Empty;
            }
        }

        #endregion // IProvidesViewport Members
    }
}
