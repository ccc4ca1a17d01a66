/*
 * Keeps the provider UI descriptors both as a list in registration order and as a lookup by
 * provider key. The constructor registers two descriptors, and only the second carries a
 * SqlDataSourceMetadataBrowserRouter. That router builds an RPSqlMetadataBrowserViewController
 * either from a metadata item or from a data source and one of its items.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class DataSourceUIRegistry : IDataSourceUIRegistry
    {
        readonly Dictionary<string, DataSourceUIDescriptor> descriptorByProviderKey = new Dictionary<string, DataSourceUIDescriptor>();
        readonly List<DataSourceUIDescriptor> descriptors = new List<DataSourceUIDescriptor>();

        public DataSourceUIRegistry()
        {
            AddUIDescriptor(GetGA4UIDescriptor());
            AddUIDescriptor(GetSqlServerDescriptor());
        }

        public List<DataSourceUIDescriptor> AllProviders
        {
            get
            {
                // Returns a copy, so callers can change the list without affecting the registry.
                return new List<DataSourceUIDescriptor>(descriptors);
            }
        }

        void AddUIDescriptor(DataSourceUIDescriptor descriptor)
        {
            descriptors.Add(descriptor);
            // Dictionary.Add throws ArgumentException on a repeated ProviderKey, so each key can
            // be registered once.
            descriptorByProviderKey.Add(descriptor.ProviderKey, descriptor);
        }

        static DataSourceUIDescriptor GetGA4UIDescriptor()
        {
            return new DataSourceUIDescriptor(ProviderKeys.GoogleAnalytics4ProviderKey, "Google Analytics 4", EMDataSourceIcons.Icons().GetGoogleAnalytics4Icon());
        }

        static DataSourceUIDescriptor GetSqlServerDescriptor()
        {
            return new DataSourceUIDescriptor(ProviderKeys.SQLServerProviderKey, "Microsoft SQL Server", EMDataSourceIcons.Icons().GetSqlServerIcon(),
                new SqlDataSourceMetadataBrowserRouter());
        }

        public DataSourceUIDescriptor GetUIDescriptor(string providerKey)
        {
            // An unknown key gives null instead of an exception.
            if (!descriptorByProviderKey.ContainsKey(providerKey))
            {
                return null;
            }
            return descriptorByProviderKey[providerKey];
        }
    }

    class SqlDataSourceMetadataBrowserRouter : IMetadataBrowserViewFactory
    {
        public ViewControllerBase CreateMetadataBrowserView(string contextId,
            IDataClientFactory dataClientFactory,
            BaseDataSource datasource,
            MetadataItem metadataItem,
            bool isEditing,
            ObjectBlock dataSourceItemSelected)
        {
            // Wraps the given metadata item as the browser's root and passes isEditing through.
            var root = new DataSourceItemMetadataRoot(metadataItem);

            return new RPSqlMetadataBrowserViewController(dataClientFactory, contextId, datasource, root, isEditing, dataSourceItemSelected, null);
        }

        public ViewControllerBase CreateMetadataBrowserView(string contextId, IDataClientFactory dataClientFactory, BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, ObjectBlock dataSourceItemSelected, DataSourceSelectorMode mode)
        {
            // Builds the root from the data source and item, using the item's Title as display
            // name.
            var datasourceItemMetadata = new DataSourceItemMetadataRoot
            {
                DataSource = dataSource,
                DataSourceItem = dataSourceItem,
                DisplayName = dataSourceItem.Title,
                ItemType = "METADATA-ITEM-TYPE-DATASOURCE",
            };

            // This overload always opens in editing mode, and its mode is set after construction.
            var viewController = new RPSqlMetadataBrowserViewController(dataClientFactory, contextId, dataSource, datasourceItemMetadata, true, dataSourceItemSelected, null);

            viewController.Mode = mode;

            return viewController;
        }

    }
}
