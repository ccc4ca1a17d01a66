/*
 * Remaps the data source items that a dashboard's data specs point to, using a host-supplied
 * IRVDataSourceProvider, and merges any data sources the remapping produces into the dashboard's
 * data source list. An item is converted to its SDK form and handed to the provider, and the
 * provider's answer is resolved back into model objects. The list passed in is shared state:
 * data-spec processing replaces its contents after each successful change, then recurses into a
 * tabular spec's additional tables with the updated list.
 */
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace Reveal.Sdk
{
    /// <summary>
    /// Holds what one remapping produced: the resolved item and the full data source list it must
    /// be read against, with newly created sources ahead of the older ones.
    /// </summary>
    public class DataSourceItemMappingResult
    {
        public BaseDataSourceItem DataSourceItem { get; set; }

        public List<BaseDataSource> DataSources { get; set; }

        public DataSourceItemMappingResult(List<BaseDataSource> dataSources, BaseDataSourceItem dsItem)
        {
            DataSources = dataSources;
            DataSourceItem = dsItem;
        }
    }

    public class DashboardModelFactory
    {
        private static readonly ILogger logger = LoggerFactory.Instance.GetLogger("DashboardModelFactory");

        /// <summary>
        /// Returns null whenever nothing should change: a missing item or provider, an item whose
        /// data source id is not in the list, a resource item whose data source id is not in the
        /// list, a failed conversion, or a null answer from the provider. Callers treat null as
        /// "keep the original item".
        /// </summary>
        private static async Task<DataSourceItemMappingResult> ChangeDataSourceItemAsync(List<BaseDataSource> dataSources, BaseDataSourceItem dsItem, Reveal.Sdk.Data.IRVDataSourceProvider dsProvider, string nullableDashboardId)
        {
            if (dsItem == null || dsProvider == null)
            {
                return null;
            }

            BaseDataSource ds = DashboardModelUtils.GetDataSource(dataSources, dsItem.DataSourceId);
            if (ds == null)
            {
                return null;
            }

            // A resource item is optional, but when one is present its data source must also be in
            // the list, otherwise the whole change is abandoned.
            BaseDataSourceItem resourceItem = dsItem.ResourceItem;
            BaseDataSource resourceDataSource = resourceItem == null ? null : DashboardModelUtils.GetDataSource(dataSources, resourceItem.DataSourceId);
            if (resourceItem != null && resourceDataSource == null)
            {
                logger.Debug("The datasource was not found.");
                return null;
            }

            var dashboardDataSource = Reveal.Sdk.Data.DataSourceUtility.CreateSdkDataSourceItem(dsItem, ds, resourceDataSource);
            if (dashboardDataSource == null)
            {
                return null;
            }

            CheckDataSourceServerSideOnlyProperties(dashboardDataSource.DataSource);

            // The provider receives the SDK form of the item and may return a different one; its
            // answer, not the input, drives the resolution below.
            var newDashboardDataSource = await dsProvider.ChangeDataSourceItemAsync(dashboardDataSource);
            if (newDashboardDataSource != null)
            {
                // The identifier dictionary is built from the existing sources so resolution can
                // refer to them, while any source the resolution has to create is collected in
                // changedDataSources, which starts empty for that reason.
                var pidsDictionary = Reveal.Sdk.Data.DataSourceUtility.CreateDataSourceIdentifiersDictionary(dataSources);
                var changedDataSources = new List<BaseDataSource>();                
                var result = Reveal.Sdk.Data.DataSourceUtility.ResolveDataSourceItem(changedDataSources, newDashboardDataSource, dsItem, pidsDictionary);             
                // The merge puts the newly collected sources first, so on an id clash the new
                // source takes the place of the old one.
                return new DataSourceItemMappingResult(MergeDataSources(changedDataSources, dataSources), result);
            }

            return null;
        }

        private static void CheckDataSourceServerSideOnlyProperties(Reveal.Sdk.Data.RVDashboardDataSource dataSource)
        {
        }

        public DashboardModelFactory()
        {

        }

        /// <summary>
        /// Changes the data source item using the specified data source provider.
        /// </summary>
        public static async Task<DataSourceItemMappingResult> ProcessDataSourceItemAsync (List<BaseDataSource> dataSources, BaseDataSourceItem dsItem, Reveal.Sdk.Data.IRVDataSourceProvider dsProvider)
        {
            // Unlike the data-spec path, this changes a single item, leaves the caller's list as
            // it was and returns the new list inside the result.
            return await ChangeDataSourceItemAsync(dataSources, dsItem, dsProvider, null);
        }

        /// <summary>
        /// Changes data source items of data spec, including dashboardDataSources and additional tables using specified data source provider.
        /// </summary>
        public static async Task ProcessDataSourceItemsAsync(List<BaseDataSource> dataSources, DataSpec dataSpec, Reveal.Sdk.Data.IRVDataSourceProvider dsProvider, string dashboardId)
        {
            // Text box specs and specs without an item are skipped without calling the provider;
            // the only effects of this method are the changes made to dataSpec and dataSources.
            if ((dsProvider == null) || (dataSpec == null) || (dataSpec.DataSourceItem == null) || (dataSpec is TextBoxDataSpec))
            {
                return;
            }

            await ChangeDataSourceItemInDataSpecAsync(dataSources, dataSpec, dashboardId, dsProvider);
        }

        /// <summary>
        /// Builds a new list: every entry of newDataSources in order (duplicates among them are
        /// kept), then each entry of dataSources whose Id was not already added. Example: new [A
        /// with id 1] and old [B with id 1, C with id 2] give [A, C].
        /// </summary>
        private static List<BaseDataSource> MergeDataSources(List<BaseDataSource> newDataSources, List<BaseDataSource> dataSources)
        {
            List<BaseDataSource> result = new List<BaseDataSource>();
            HashSet<object> addedIdsIndex = new HashSet<object>();

            foreach (var dataSource in newDataSources)
            {
                result.Add(dataSource);
                addedIdsIndex.Add(dataSource.Id);
            }

            foreach (var dataSource in dataSources)
            {
                if (!addedIdsIndex.Contains(dataSource.Id))
                {
                    result.Add(dataSource);
                }
            }

            return result;
        }

        /// <summary>
        /// Changes both arguments: the spec gets the resolved item, and the caller's list is
        /// cleared and refilled with the merged list, so later additional tables resolve against
        /// sources added earlier.
        /// </summary>
        private static async Task ChangeDataSourceItemInDataSpecAsync(List<BaseDataSource> dataSources, DataSpec dataSpec, string dashboardId, Reveal.Sdk.Data.IRVDataSourceProvider dsProvider)
        {
            BaseDataSourceItem originalDsItem = dataSpec.DataSourceItem;
            var dataItemResult = await ChangeDataSourceItemAsync(dataSources, originalDsItem, dsProvider, dashboardId);

            if (dataItemResult != null)
            {
                dataSpec.DataSourceItem = dataItemResult.DataSourceItem;
                // Clearing works because MergeDataSources returned a separate list; refilling in
                // place instead of reassigning is what lets the caller see the new contents.
                dataSources.Clear();
                dataSources.AddRange(dataItemResult.DataSources);
            }

            // Additional tables are processed even when this spec's own change returned null; the
            // as-cast yields null for non-tabular specs, which the next method skips.
            await ProcessAditionalTablesAsync(dashboardId, dataSources, dataSpec as TabularDataSpec, dsProvider);
        }

        /// <summary>
        /// Processes the data spec additional tables by changing their data source items.
        /// Uses the specified data source provider.
        /// </summary>
        /// <param name="additionalDataSpec">The data spec to process additional tables from</param>
        /// <param name="dsProvider">Data source provider to use when changing data source items</param>
        /// <param name="dashboardId">Dashboard ID to which the data spec belongs</param>
        private static async Task ProcessAditionalTablesAsync(string dashboardId, List<BaseDataSource> dataSources, TabularDataSpec additionalDataSpec, Reveal.Sdk.Data.IRVDataSourceProvider dsProvider)
        {
            // Each additional table's spec goes through the same change-and-recurse path one at a
            // time in list order, so nested additional tables are handled depth-first.
            if (additionalDataSpec != null && additionalDataSpec.AdditionalTables != null)
            {
                foreach (AdditionalTable additionalTable in additionalDataSpec.AdditionalTables)
                {
                    await ChangeDataSourceItemInDataSpecAsync(dataSources, additionalTable.DataSpec, dashboardId, dsProvider);
                }
            }
        }
    }
}
