/*
 * Pairs a data source with its context id and with the UI metadata for the data source's provider.
 * The metadata is looked up once, when the context is built.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    /// <summary>
    /// Convenience holder around the DataSource for UI purposes
    /// </summary>
    public class DataSourceContext
    {
        string _contextId;

        public DataSourceContext(string contextId, BaseDataSource dataSource)
        {
            _contextId = contextId;
            this.DataSource = dataSource;
            // Resolved once from the registry instance for this context id, keyed by the data
            // source's provider. A null dataSource fails on this line.
            this.Metadata = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(dataSource.Provider);
        }

        public string ContextId
        {
            get { return _contextId; }
        }

        public BaseDataSource DataSource { get; private set; }
        public DatasourceUIMetadata Metadata { get; private set; }
    }
}
