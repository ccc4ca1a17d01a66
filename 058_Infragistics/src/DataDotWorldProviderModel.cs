namespace Infragistics
{
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DataLayer.Engine.Util;
    using Infragistics.ReportPlus.DataLayer.Providers.Sql;

    /// <summary>
    /// Static helpers for data.world data sources, items and the metadata tree built from owner,
    /// dataset id and table name.
    /// </summary>
    public class DataDotWorldProviderModel
    {
        /// <summary>
        /// Name of the property to store the owner.
        /// </summary>
        public static readonly string PROPERTY_KEY_OWNER = "owner";

        /// <summary>
        /// Name of the property to store the dataset id.
        /// </summary>
        public static readonly string PROPERTY_KEY_DATASET_ID = "datasetId";

        /// <summary>
        /// Name of the property to store the table name.
        /// </summary>
        public static readonly string PROPERTY_KEY_TABLE_NAME = "tableName";

        /// <summary>
        /// Name of the metadata item type that represents a dataset.
        /// </summary>
        public static readonly string METADATA_ITEM_TYPE_DATASETS = "Datasets";

        /// <summary>
        /// Name of the metadata item type that represents a table.
        /// </summary>
        public static readonly string METADATA_ITEM_TYPE_TABLE = "Table";

        /// <summary>
        /// Gets the dataset id from the dataSource item.
        /// </summary>
        /// <param name="dsItem"></param>
        /// <returns></returns>
        public static string DatasetId(BaseDataSourceItem dsItem)
        {
            // Read from the item only; unlike BigQuery's project id, there is no fallback to the
            // data source.
            return (string)dsItem.Properties.GetObjectValue(PROPERTY_KEY_DATASET_ID);
        }

        /// <summary>
        /// Gets the owner from the data source item.
        /// </summary>
        /// <param name="dsItem"></param>
        /// <returns></returns>
        public static string Owner(BaseDataSourceItem dsItem)
        {
            return (string)dsItem.Properties.GetObjectValue(PROPERTY_KEY_OWNER);
        }

        /// <summary>
        /// Gets the owner from the table metadata item
        /// </summary>
        /// <param name="mi"></param>
        /// <returns></returns>
        public static string TableMetadataItemOwner(MetadataItem mi)
        {
            return (string)mi.Properties.GetObjectValue(PROPERTY_KEY_OWNER);
        }

        /// <summary>
        /// Dataset containers use the dataset id as Id and keep owner and dataset id as properties
        /// for later reads.
        /// </summary>
        private static void SetMetadataItemDatasetData(MetadataItem mi, string owner, string datasetId)
        {
            mi.Id = datasetId;
            mi.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_OWNER, owner);
            mi.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_DATASET_ID, datasetId);
            mi.ItemType = DataDotWorldProviderModel.METADATA_ITEM_TYPE_DATASETS;

            // A caller-supplied title is kept; only a missing one becomes the dataset id.
            if (CPStringUtility.IsNullOrEmpty(mi.DisplayName))
            {
                mi.DisplayName = datasetId;
            }

            mi.IsContainer = true;
            // Shares the SQL databases group so datasets list like databases.
            mi.GroupId = SqlBaseMetadataModel.DatabasesGroupId;
        }

        /// <summary>
        /// Gets the table from the data source item.
        /// </summary>
        /// <param name="dsItem"></param>
        /// <returns></returns>
        public static string TableName(BaseDataSourceItem dsItem) {
            // Reads the "tableName" key, which SetMetadataItemTableData fills with the table id.
            return (string)dsItem.Properties.GetObjectValue(PROPERTY_KEY_TABLE_NAME);
        }

        /// <summary>
        /// Updates the metadata items title, dataset id, dataset id and tale name.
        /// </summary>
        /// <param name="mi"></param>
        /// <param name="owner"></param>
        /// <param name="datasetId"></param>
        /// <param name="tableId"></param>
        /// <param name="dsId"></param>
        public static void SetMetadataItemTableData(MetadataItem mi, string owner, string datasetId, string tableId, string dsId)
        {
            // The table id fills Id, the tableName property and, below, the data source item id.
            mi.Id = tableId;
            mi.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_OWNER, owner);
            mi.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_DATASET_ID, datasetId);
            mi.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_TABLE_NAME, tableId);
            mi.ItemType = DataDotWorldProviderModel.METADATA_ITEM_TYPE_TABLE;            
            mi.GroupId = SqlBaseMetadataModel.TablesGroupId;
            mi.HasData = true;

            // TableMetadataItem always presets the display name to the table id, so this fallback
            // only matters for other callers.
            if (CPStringUtility.IsNullOrEmpty(mi.DisplayName))
            {
                mi.DisplayName = tableId;
            }

            DataSourceItem dataSourceItem = new DataSourceItem();
            // The item id is the table id, so two tables of the same name in different datasets
            // get equal item ids.
            dataSourceItem.Id = tableId;
            dataSourceItem.HasAsset = false;
            dataSourceItem.HasTabularData = true;
            dataSourceItem.Title = mi.DisplayName;

            // Links the item back to its data source by id.
            dataSourceItem.DataSourceId = dsId;
            dataSourceItem.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_OWNER, owner);
            dataSourceItem.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_DATASET_ID, datasetId);
            dataSourceItem.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_TABLE_NAME, tableId);

            mi.DataSourceItem = dataSourceItem;
        }


        /// <summary>
        /// This provider does not conform to the API: it needs a ROOT node in the metadata so that the rest of the API calls work.
        /// </summary>
        /// <param name="ds">Can be non-null</param>
        /// <returns></returns>
        public static MetadataItem MetadataItemRoot(BaseDataSource ds)
        {
            MetadataItem mi = new MetadataItem();
            mi.DataSource = ds;
            mi.DataSourceItem = null;
            mi.HasData = false;
            mi.HasResource = false;
            mi.IsContainer = true;
            // Throws NullReferenceException for a null ds, since its Id and Description are read.
            mi.Id = ds.Id;
            mi.DisplayName = ds.Description;
            // Super important to keep consistent with:
            // SqlBaseMetadataModel.RootMetadataItem
	        mi.GroupId = "GROUP-DATASTORES";
            // The icon and type strings match BigQuery's root item.
            mi.IconId = "METADATA-ITEM-TYPE-DATASOURCE";
            mi.ItemType = "METADATA-ITEM-TYPE-DATASOURCE";
            return mi;
        }

        /// <summary>
        /// Gets the dataset id from the table metadata item.
        /// </summary>
        public static string TableMetadataItemDatasetId(MetadataItem mi)
        {
            return (string)mi.Properties.GetObjectValue(PROPERTY_KEY_DATASET_ID);
        }

        // A metadata-item for a model-dataset (which there might be none or more than one).
        public static MetadataItem DatasetMetadataItem(BaseDataSource ds, string title, string owner, string datasetId)
        {
            // The title may be null or empty; the dataset id is then shown.
            MetadataItem mi = new MetadataItem();

            mi.DataSource = ds;
            mi.DisplayName = title;
            SetMetadataItemDatasetData(mi, owner, datasetId);
            return mi;
        }

        // A data-souce-item that each refer to a table.
        public static MetadataItem TableMetadataItem(BaseDataSource dataSource, string owner, string datasetId, string tableId)
        {
            MetadataItem mi = new MetadataItem();

            mi.DataSource = dataSource;
            mi.DisplayName = tableId;
            // Passes the data source id, so a null dataSource throws here.
            SetMetadataItemTableData(mi, owner, datasetId, tableId, dataSource.Id);
            return mi;
        }

        /// <summary>
        /// Gets the owner from the data source.
        /// </summary>
        public static string Owner_DS(BaseDataSource ds)
        {
            // Reads the data source, as opposed to Owner, which reads a data source item.
            return (string)ds.Properties.GetObjectValue(PROPERTY_KEY_OWNER);
        }

        /// <summary>
        /// Creates a metadata-item (for a dataset) using a datasource and data-source-item (limited to 'dataset').
        /// </summary>
        public static MetadataItem MetadataItemDataset(BaseDataSource ds, BaseDataSourceItem dsItem)  {
            // Owner and dataset id come from the item, while the display name comes from the data
            // source.
            return MetadataItemDataset(ds, DisplayName(ds), Owner(dsItem), DatasetId(dsItem));
        }

        /// <summary>
        /// Creates a metadata-item (for a dataset) using a datasource and data-source-item (limited to 'dataset').
        /// </summary>
        private static Infragistics.ReportPlus.DataLayer.Api.MetadataItem MetadataItemDataset(BaseDataSource ds, string displayName, string owner, string datasetId)  {
	    	Infragistics.ReportPlus.DataLayer.Api.MetadataItem mi = new Infragistics.ReportPlus.DataLayer.Api.MetadataItem();
            mi.DataSource = ds;
            mi.DisplayName = displayName;
            SetMetadataItemDatasetData(mi, owner, datasetId);
            return mi;
        }
		
        private static string DisplayName(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds) {
	    	// Same literal key that CopyProperties below writes.
	    	return (string)ds.Properties.GetObjectValue("DisplayName");
        }

        /// <summary>
        /// A copy-method.
        /// </summary>
        public static void SetDataSourceRootData(Infragistics.ReportPlus.DashboardModel.BaseDataSource toDS, string owner, string datasetId) {
	        // The owner is written under both "AccountId" and the owner key; readers here use only
	        // the owner key.
	        toDS.Properties.SetObjectValue("AccountId", owner);
	        toDS.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_OWNER, owner);
	        toDS.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_DATASET_ID, datasetId);
        }

	    /// <summary>
        /// Reveals whether a datasource has a recorded datasetId.
        /// </summary>
        /// <param name="ds"></param>
        /// <returns></returns>
        public static bool HasDatasetId(BaseDataSource ds) {
    	    // True even when the stored value is null.
    	    return ds.Properties.ContainsKey(DataDotWorldProviderModel.PROPERTY_KEY_DATASET_ID);
	    }

        /// <summary>
        /// Creates a MetadataItem from a DataSource that points to the root of a data.world dataset
        /// </summary>
        /// <param name="ds"></param>
        /// <returns></returns>
        public static Infragistics.ReportPlus.DataLayer.Api.MetadataItem MetadataItemDataset(BaseDataSource ds)  {
            
            // Owner and dataset id both come from the data source here, not from an item.
            string datasetId = (string)ds.Properties.GetObjectValue(PROPERTY_KEY_DATASET_ID);

            string displayName = (string)ds.Properties.GetObjectValue("DisplayName");
            
            return MetadataItemDataset(ds, displayName, Owner_DS(ds), datasetId);
        }

        /// <summary>
        /// A sort of copy-method.
        /// </summary>
        public static void CopyProperties(Infragistics.ReportPlus.DataLayer.Api.MetadataItem fromMetadataItem, Infragistics.ReportPlus.DashboardModel.BaseDataSource toDS) {
            Infragistics.ReportPlus.DataLayer.NativeTypedDictionary dsProps = fromMetadataItem.Properties;
            
            // A missing owner or dataset id on the metadata item is copied as null.
            toDS.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_OWNER, dsProps.GetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_OWNER));
            toDS.Properties.SetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_DATASET_ID, dsProps.GetObjectValue(DataDotWorldProviderModel.PROPERTY_KEY_DATASET_ID));


            // Same "DisplayName" key that DisplayName and MetadataItemDataset read back.
            toDS.Properties.SetObjectValue("DisplayName", fromMetadataItem.DisplayName);
        }
		
		/// <summary>
		/// Gets a value indicating whether the DataDotWorld provider supports table blending.
		/// </summary>
    	public static bool IsBlendingSupported { get { return false; } }
    }
}
