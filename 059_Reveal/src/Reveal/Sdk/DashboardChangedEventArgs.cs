/*
 * Carries two dashboard values, the one before a change and the one after it, each set once in the
 * constructor and read-only afterward.
 */
using System;

namespace Reveal.Sdk
{
    using Reveal.Sdk.Data;

    public class DashboardChangedEventArgs : EventArgs
    {
        public RVDashboard OldValue { get; }
        public RVDashboard NewValue { get; }

        public DashboardChangedEventArgs(RVDashboard oldValue, RVDashboard newValue)
        {
            OldValue = oldValue;
            NewValue = newValue;
        }
    }
}
