/*
 * Holds the dashboard given to the internal constructor, read-only afterward.
 */
namespace Reveal.Sdk
{
    using System;
    using Reveal.Sdk.Data;
    public class EditModeEnteredArgs : EventArgs
    {
        internal EditModeEnteredArgs(RVDashboard dashboard)
        {
            Dashboard = dashboard;
        }

        public RVDashboard Dashboard { get; }
    }
}
