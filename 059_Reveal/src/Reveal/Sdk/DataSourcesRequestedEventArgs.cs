/*
 * Event data holding a callback and the trigger type; both are fixed at construction, which only
 * this assembly can perform.
 */
namespace Reveal.Sdk
{
    using System;
    using Reveal.Sdk.Data;

    public class DataSourcesRequestedEventArgs : EventArgs
    {
        internal DataSourcesRequestedEventArgs(DataSourcesRequestedCallback callback, DataSourcesRequestedTriggerType trigger)
        {
            this.Callback = callback;
            this.Trigger = trigger;
        }

        public DataSourcesRequestedCallback Callback { get; }
        public DataSourcesRequestedTriggerType Trigger { get; }
    }
}
