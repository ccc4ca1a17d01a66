using System;
using System.Linq;
using System.Collections.Generic;

using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.ExcelDataConnector;
using Infragistics.ReportPlus.XmlaConnector;
using Infragistics.ReportPlus.SharePointDataConnector;

namespace Reveal.Sdk.Data
{
    /// <summary>
    /// Provides utility methods for dealing with objects in the Reveal.Sdk.Data namespace.
    /// </summary>
    public static class DataSourceUtility
    {
        /// <summary>
        /// Creates a new <see cref="RVDashboardDataSource"/> from the specified <paramref name="modelDataSource"/>.
        /// </summary>
        /// <param name="modelDataSource">The <see cref="BaseDataSource"/> to use to create the new <see cref="RVDashboardDataSource"/>.</param>
        public static RVDashboardDataSource CreateSdkDataSource(BaseDataSource modelDataSource)
        {
            return RVDataSourceFactory.CreateSdkDataSource(modelDataSource);
        }

        internal static BaseDataSourceItem ConvertToModelDataSourceItem(RVDataSourceItem sdkDataSourceItem)
        {
            return sdkDataSourceItem.CreateModelDataSourceItem();
        }

        /// <summary>
        /// Creates a new <see cref="RVDataSourceItem"/> from the specified <paramref name="modelDataSourceItem"/>.
        /// </summary>
        /// <param name="modelDataSourceItem">The <see cref="BaseDataSourceItem"/> to use to create the new <see cref="RVDataSourceItem"/>.</param>
        /// <param name="modelDataSource">The <see cref="BaseDataSource"/> to which the  <paramref name="modelDataSourceItem"/> belongs.</param>
        /// <param name="modelResourceSource">The <see cref="BaseDataSource"/> of the resource of the  <paramref name="modelDataSourceItem"/>.</param>
        public static RVDataSourceItem CreateSdkDataSourceItem(BaseDataSourceItem modelDataSourceItem, BaseDataSource modelDataSource, BaseDataSource modelResourceSource)
        {
            return RVDataSourceFactory.CreateSdkDataSourceItem(modelDataSourceItem, modelDataSource, modelResourceSource);
        }

        /// <summary>
        /// Converts a <see cref="RVDashboardDataSource"/> to a <see cref="BaseDataSource"/>.
        /// </summary>
        /// <param name="dataSource">The <see cref="RVDashboardDataSource"/> to convert.</param>
        /// <returns>The new <see cref="BaseDataSource"/>.</returns>
        public static BaseDataSource ConvertToModelDataSource(RVDashboardDataSource dataSource)
        {
            return dataSource.CreateModelDataSource();
        }

        /// <summary>
        /// Fetches the non-canonical unique identifier of the specified <paramref name="ds"/>.
        /// </summary>
        /// <param name="ds">The <see cref="BaseDataSource"/> for which to fetch the identifier.</param>
        /// <returns>The identifier of the specified data source</returns>
        public static String DefaultDataSourceId(BaseDataSource ds)
        {
            return DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(ds);
        }

        /// <summary>
        /// Converts the SDK item and binds it to a data source that is deduplicated through the
        /// identifier dictionary. It may add a new source to dataSources and to the dictionary.
        /// </summary>
        public static BaseDataSourceItem ResolveDataSourceItem(List<BaseDataSource> dataSources, RVDataSourceItem sdkDataSourceItem, BaseDataSourceItem dataSourceItem, CPDictionary dataSourceIdentifiersDict)
        {
            string dataSourceId = ResolveDataSourceId(dataSources, dataSourceIdentifiersDict, sdkDataSourceItem.DataSource);
            var item = ConvertToModelDataSourceItem(sdkDataSourceItem);
            // The item's own Id wins; the Id of dataSourceItem is used only when the converted
            // item has none.
            item.Id = item.Id == null ? dataSourceItem.Id : item.Id;
            item.DataSourceId = dataSourceId;
            item.HasAsset = dataSourceItem.HasAsset;
            item.HasTabularData = dataSourceItem.HasTabularData;
            if (item.ResourceItem != null)
            {
                // The resource item always gets a fresh Id and is flagged as an asset with no
                // tabular data. This assumes the SDK item is resource-based whenever the model
                // item has a ResourceItem.
                string resourceDataSourceId = ResolveDataSourceId(dataSources, dataSourceIdentifiersDict, ((RVResourceBasedDataSourceItem)sdkDataSourceItem).ResourceItem.DataSource);
                item.ResourceItem.HasAsset = true;
                item.ResourceItem.HasTabularData = false;
                item.ResourceItem.DataSourceId = resourceDataSourceId;
                item.ResourceItem.Id = NativeDataLayerUtility.NewUuid();
            }
            return item;
        }

        /// <summary>
        /// Sources that match by non-canonical identifier reuse the existing Id. Otherwise the new
        /// source keeps its own Id, or gets a new UUID, and is registered in both collections.
        /// </summary>
        private static string ResolveDataSourceId(List<BaseDataSource> dataSources, CPDictionary dataSourceIdentifiersDict, RVDashboardDataSource newSdkDs)
        {
            var dataSource = newSdkDs.CreateModelDataSource();
            string dataSourceId;
            var dataSourceIdentifier = DefaultDataSourceId(dataSource);
            if (((Dictionary<String, Object>)dataSourceIdentifiersDict).ContainsKey(dataSourceIdentifier))
            {
                dataSourceId = ((BaseDataSource)((Dictionary<String, Object>)dataSourceIdentifiersDict)[dataSourceIdentifier]).Id;
            }
            else
            {
                dataSourceId = dataSource.Id == null ? NativeDataLayerUtility.NewUuid() : dataSource.Id;
                dataSource.Id = dataSourceId;
                dataSources.Add(dataSource);
                ((Dictionary<String, Object>)dataSourceIdentifiersDict)[dataSourceIdentifier] = dataSource;
            }
            return dataSourceId;
        }

        /// <summary>
        /// If two sources share an identifier, the later one replaces the earlier in the
        /// dictionary.
        /// </summary>
        public static CPDictionary CreateDataSourceIdentifiersDictionary(List<BaseDataSource> dataSources)
        {
            var dataSourceIdentifiersDict = new CPDictionary();
            for (int i = 0; i < dataSources.Count; i++)
            {
                BaseDataSource dataSource = (BaseDataSource)dataSources[i];
                var dataSourceIdentifier = DefaultDataSourceId(dataSource);
                ((Dictionary<String, Object>)dataSourceIdentifiersDict)[dataSourceIdentifier] = dataSource;
            }
            return dataSourceIdentifiersDict;
        }

        /// <summary>
        /// Converts a <see cref="RVSchemaColumnType"/> data type to a <see cref="DashboardDataType"/> data type.
        /// </summary>
        /// <param name="dataType">The <see  cref="RVSchemaColumnType"/> to convert.</param>
        /// <returns>The converted <see cref="DashboardDataType"/>.</returns>
        public static DashboardDataType ConvertToDashboardDataType(RVSchemaColumnType dataType)
        {
            // Any value not listed here falls back to String, without an assert.
            switch (dataType)
            {
                case RVSchemaColumnType.Text:
                    return DashboardDataType.String;
                case RVSchemaColumnType.Number:
                    return DashboardDataType.Number;
                case RVSchemaColumnType.DateTime:
                    return DashboardDataType.DateTime;
                case RVSchemaColumnType.Date:
                    return DashboardDataType.Date;
                case RVSchemaColumnType.Time:
                    return DashboardDataType.Time;
            }
            return DashboardDataType.String;
        }
    }
}
