/*
 * Event data that pairs a screen point with a callback; the constructor is internal, so only this
 * assembly creates instances, and both values are read-only.
 */
namespace Reveal.Sdk
{
    using System;
    using System.Windows;
    using Reveal.Sdk.Data;

    public class DashboardSelectorRequestedEventArgs : EventArgs
    {
        internal DashboardSelectorRequestedEventArgs(Point relativePoint, DashboardSelectedCallback callback)
        {
            this.RelativePoint = relativePoint;
            this.Callback = callback;
        }

        public DashboardSelectedCallback Callback { get; }
        public Point RelativePoint { get; }
    }
}
