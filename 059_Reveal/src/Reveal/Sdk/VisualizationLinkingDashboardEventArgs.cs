/*
 * Event data holding a title, a URL and a callback.
 */
using Infragistics;
using System;

namespace Reveal.Sdk
{
    public class VisualizationLinkingDashboardEventArgs : EventArgs
    {
        internal VisualizationLinkingDashboardEventArgs(string title, string url, VisualizationLinkingCallback callback)
        {
            this.Title = title;
            this.Url = url;
            this.Callback = callback;
        }

        public VisualizationLinkingCallback Callback { get; }
        public string Title { get; }
        public string Url { get; }

        /// <summary>
        /// Recomputed on every read by passing Url to DashboardLinkingHelper.GetDashboardIdFromUrl;
        /// nothing is cached, so each read returns whatever that helper yields for Url.
        /// </summary>
        public string DashboardId
        {
            get {
                return Infragistics.DashboardLinkingHelper.GetDashboardIdFromUrl(Url);
            }
        }
    }
}
