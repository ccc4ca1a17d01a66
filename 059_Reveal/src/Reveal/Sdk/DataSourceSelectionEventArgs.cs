/*
 * RVDataSourceSelection wraps either a data source or a data source item and is built only through
 * its two factory methods; DataSourceSelectionEventArgs gives handlers a callback, the trigger
 * type and a RevealDataSources collection.
 */
namespace Reveal.Sdk
{
    using System.ComponentModel;
    using Reveal.Sdk.Data;

    public class RVDataSourceSelection
    {
        /// <summary>
        /// Private, so instances come only from the factories below, each of which passes null for
        /// the other value, leaving at most one of the two properties non-null.
        /// </summary>
        private RVDataSourceSelection(RVDashboardDataSource ds, RVDataSourceItem dsItem)
        {
            this.DataSource = ds;
            this.DataSourceItem = dsItem;
        }

        public static RVDataSourceSelection WithDataSource(RVDashboardDataSource ds)
        {
            return new RVDataSourceSelection(ds, null);
        }

        public static RVDataSourceSelection WithDataSourceItem(RVDataSourceItem dsItem)
        {
            return new RVDataSourceSelection(null, dsItem);
        }

        public RVDashboardDataSource DataSource { get; private set; }

        public RVDataSourceItem DataSourceItem { get; private set; }
    }

    public class DataSourceSelectionEventArgs : CancelEventArgs
    {
        /// <summary>
        /// A public field rather than a read-only property, so a handler can replace the collection
        /// outright.
        /// </summary>
        public RevealDataSources DataSources;

        internal DataSourceSelectionEventArgs(DataSourceSelectedCallback callback, RevealDataSources dataSources, DataSourcesRequestedTriggerType trigger)
        {
            this.Callback = callback;
            this.DataSources = dataSources;
            this.Trigger = trigger;
        }

        public DataSourcesRequestedTriggerType Trigger { get; }

        public DataSourceSelectedCallback Callback { get; }
    }
}
