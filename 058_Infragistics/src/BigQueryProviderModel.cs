namespace Infragistics
{
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DataLayer.Engine.Util;
    using Infragistics.ReportPlus.DataLayer.Providers.Sql;

    /// <summary>
    /// Provider model
    /// </summary>
    public class BigQueryProviderModel
    {
        /// <summary>
        /// Property key: Project ID
        /// </summary>
        public static readonly string PROPERTY_KEY_PROJECT_ID = EngineConstants.BQProjectId;
        /// <summary>
        /// Property key: Dataset ID
        /// </summary>
        public static readonly string PROPERTY_KEY_DATASET_ID = EngineConstants.BQDatasetId;
        /// <summary>
        /// Property key: Table ID
        /// </summary>
        public static readonly string PROPERTY_KEY_TABLE_ID = "tableId";
        /// <summary>
        /// Property key: Model ID
        /// </summary>
        public static readonly string PROPERTY_KEY_MODEL_ID = "modelId";

        /// <summary>
        /// Metadata item type constant
        /// </summary>
        public static readonly string METADATA_ITEM_TYPE_PROJECT = "Project";

        /// <summary>
        /// Metadata item type constant
        /// </summary>
        public static readonly string METADATA_ITEM_TYPE_DATASETS = "Datasets";

        /// <summary>
        /// Metadata item type constant
        /// </summary>
        public static readonly string METADATA_ITEM_TYPE_TABLE = "Table";

        /// <summary>
        /// Metadata item type constant
        /// </summary>
        public static readonly string METADATA_ITEM_TYPE_VIEW = "View";

        /// <summary>
        /// Metadata item type constant
        /// </summary>
        public static readonly string METADATA_ITEM_TYPE_MODELS = "Models";

        /// <summary>
        /// Metadata item type constant
        /// </summary>
        public static readonly string METADATA_ITEM_TYPE_MODEL = "Model";

        /// <summary>
        /// Metadata item type constant
        /// </summary>
        public static readonly string METADATA_ITEM_TYPE_MODEL_COLUMN = "ModelColumn";

        /// <summary>
        /// A application-internal support-function.
        /// </summary>
        /// <param name="fromMetadataItem"></param>
        /// <param name="toDS"></param>
        public static void CopyProperties(MetadataItem fromMetadataItem, BaseDataSource toDS)
        {
            NativeTypedDictionary dsProps = fromMetadataItem.Properties;
            
            // Values are copied as stored on the metadata item; a missing key writes null into the
            // data source rather than skipping it.
            toDS.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_PROJECT_ID, dsProps.GetObjectValue(BigQueryProviderModel.PROPERTY_KEY_PROJECT_ID));
            toDS.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_DATASET_ID, dsProps.GetObjectValue(BigQueryProviderModel.PROPERTY_KEY_DATASET_ID));
            // Uses the engine display-name key; the private DisplayName reader below looks up the
            // literal "DisplayName", so the two must name the same key for a round trip.
            toDS.Properties.SetObjectValue(EngineConstants.DisplayNamePropertyName, fromMetadataItem.DisplayName);
        }

        /// <summary>
        /// Creates a MetadataItem from a DataSource that points to a BigQuery dataset
        /// </summary>
        /// <param name="ds"></param>
        /// <returns></returns>
        public static MetadataItem MetadataItemDataset(BaseDataSource ds)  {
            // All three values may be null; SetMetadataItemDatasetData then falls back to the
            // dataset id for the display name.
            string projectId = (string) ds.Properties.GetObjectValue(PROPERTY_KEY_PROJECT_ID);
            string datasetId = (string) ds.Properties.GetObjectValue(PROPERTY_KEY_DATASET_ID);
            string displayName = (string) ds.Properties.GetObjectValue(EngineConstants.DisplayNamePropertyName);

            return MetadataItemDataset(ds, displayName, projectId, datasetId);
	}

        /// <summary>
        /// Assumes datasource-item 'dsItem' is a dataset (a top-level BigQuery container). Extracts
        /// project and dataset IDs from the data source item, and creates a <see cref="MetadataItem"/>
        /// that represents the BigQuery dataset from these parameters.
        /// </summary>
        /// <param name="ds">The parent DataSource, incase the datasetId is only in the DataSourceItem.</param>
        /// <param name="dsItem"></param>
        /// <returns></returns>
        public static MetadataItem MetadataItemDataset(BaseDataSource ds, BaseDataSourceItem dsItem)  {
            // The display name comes from the data source, while the ids come from the item, with
            // the project id falling back to the data source.
            return MetadataItemDataset(ds, DisplayName(ds), ProjectId(dsItem, ds), DatasetId(dsItem));
        }

        /// <summary>
        /// Accepts a dataset and returns its ID.
        /// </summary>
        /// <param name="dsItem"></param>
        /// <returns></returns>
        public static string DatasetId(BaseDataSourceItem dsItem) {
            return (string)dsItem.Properties.GetObjectValue(PROPERTY_KEY_DATASET_ID);
        }

        /// <summary>
        /// Accepts a dataset and returns project ID. When the data source item does not store the project ID,
        /// the data source (ds) is searched for it instead.
        /// </summary>
        /// <param name="dsItem"></param>
        /// <param name="ds"></param>
        /// <returns></returns>
        public static string ProjectId(BaseDataSourceItem dsItem, BaseDataSource ds)  {
            // An empty project id counts as missing, so the data source value is used; with a null
            // ds the empty or null item value is returned.
            string rtrn = (string)dsItem.Properties.GetObjectValue(PROPERTY_KEY_PROJECT_ID);
            if (string.IsNullOrEmpty(rtrn) && (null != ds)) {
                rtrn = ProjectId_DS(ds);
            }
            return rtrn;
        }

        /// <summary>
        /// Gets the project ID stored in the data source. Used as a fallback when a data source item
        /// does not report a project ID value.
        /// </summary>
        /// <param name="ds"></param>
        /// <returns></returns>
        public static string ProjectId_DS(BaseDataSource ds) {
            return (string)ds.Properties.GetObjectValue(PROPERTY_KEY_PROJECT_ID);
        }

        /// <summary>
        /// Writes the project id that ProjectId falls back to when an item has none.
        /// </summary>
        public static void SetProjectId_DS(BaseDataSource ds, string projectId) {
            ds.Properties.SetObjectValue(PROPERTY_KEY_PROJECT_ID, projectId);
        }

        /// <summary>
        /// Takes a metadata item and returns a project-id.
        /// </summary>
        /// <param name="mi"></param>
	/// <returns></returns>
        public static string ProjectMetadataItemProjectId(MetadataItem mi) {
            // Project items keep their project id in Id (see ProjectMetadataItem), not in the
            // property bag used by tables.
            return mi.Id;
        }
	
        /// <summary>
        /// Takes a table metadata item and returns a project-id.
        /// </summary>
        /// <param name="mi"></param>
        /// <returns></returns>
        public static string TableMetadataItemProjectId(MetadataItem mi) {
            // Table items keep the project id in the property bag because their Id holds the table
            // id.
            return (string)mi.Properties.GetObjectValue(PROPERTY_KEY_PROJECT_ID);
        }

        /// <summary>
        /// Retrieves the value of table metadata item's PROPERTY_KEY_MODEL_ID.
        /// </summary>
	/// <param name="mi"></param>
	/// <returns></returns>
        public static string TableMetadataItemModelId(MetadataItem mi) {
            return (string) mi.Properties.GetObjectValue(PROPERTY_KEY_MODEL_ID);
        }

        /// <summary>
        /// Looks up the literal key "DisplayName", not the engine constant used by CopyProperties.
        /// </summary>
        private static string DisplayName(BaseDataSource ds) {
            return (string) ds.Properties.GetObjectValue("DisplayName");
        }

        /// <summary>
        /// Builds a dataset container bound to ds; a null or empty displayName is replaced by the
        /// dataset id.
        /// </summary>
        public static MetadataItem MetadataItemDataset(BaseDataSource ds, string displayName, string projectId, string datasetId)
        {
            MetadataItem mi = new MetadataItem();

            // DataSource is set before SetMetadataItemDatasetData, which does not touch it.
            mi.DataSource = ds;
            // Must be set before the outfitting call, which only fills in the display name when
            // this is null or empty.
            mi.DisplayName = displayName;

            SetMetadataItemDatasetData(mi, projectId, datasetId);

            return mi;
        }


        /// <summary>
        /// Assumes a <see cref="MetadataItem"/> represents a BigQuery dataset (a top-level BigQuery container) and outfits it
        /// as such (with the right metadata and group attatched to the metadata item)
        /// </summary>
        /// <param name="mi">the metadata item representing a dataset to be outfitted</param>
        public static void SetMetadataItemDatasetData(MetadataItem mi, string projectId, string datasetId)
        {
            mi.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_PROJECT_ID, projectId);

            // Dataset items use the dataset id as their Id and also keep it as a property.
            mi.Id = datasetId;
            mi.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_DATASET_ID, datasetId);
            mi.ItemType = BigQueryProviderModel.METADATA_ITEM_TYPE_DATASETS;

            // Keeps a caller-supplied title; only a missing one is replaced, e.g. a null title
            // with dataset id "sales" shows "sales".
            if (CPStringUtility.IsNullOrEmpty(mi.DisplayName))
            {
                mi.DisplayName = datasetId;
            }

            mi.IsContainer = true;
            // Grouped with the SQL databases group so datasets list alongside databases from SQL
            // providers.
            mi.GroupId = SqlBaseMetadataModel.DatabasesGroupId;
        }
	    
        /// <summary>
        /// Gets the table ID from the data source item.
        /// </summary>
        /// <param name="dsItem"></param>
	/// <returns></returns>
        public static string TableName(BaseDataSourceItem dsItem) {
	        // Table id key is the literal "tableId", not an engine constant.
	        return (string)dsItem.Properties.GetObjectValue(BigQueryProviderModel.PROPERTY_KEY_TABLE_ID);
        }

        /// <summary>
        /// Creates a metadata item that represents a BigQuery project.
        /// </summary>
        /// <param name="identifier"></param>
        /// <param name="displayName"></param>
        /// <returns></returns>
        public static MetadataItem ProjectMetadataItem(string identifier, string displayName)
        {
            MetadataItem mi = new MetadataItem();
            // No project id is put in the property bag here; readers use Id via
            // ProjectMetadataItemProjectId.
            mi.Id = identifier;
            mi.DisplayName = displayName;
            mi.IsContainer = true;
            mi.ItemType = BigQueryProviderModel.METADATA_ITEM_TYPE_PROJECT;
            return mi;
        }

        /// <summary>
        /// Outfits a metadata item as a BigQuery project.
        /// </summary>
        /// <param name="mi"></param>
        /// <param name="id"></param>
        public static void SetMetadataItemProjectData(MetadataItem mi, string id)
        {
            // Unlike ProjectMetadataItem, no display name parameter; an empty one falls back to
            // the id below.
            mi.Id = id;
            mi.ItemType = BigQueryProviderModel.METADATA_ITEM_TYPE_PROJECT;

            if (CPStringUtility.IsNullOrEmpty(mi.DisplayName))
            {
                mi.DisplayName = mi.Id;
            }

            mi.IsContainer = true;
        }

        /// <summary>
        /// Outfits a metadata item as a BigQuery table or view and attaches a matching data source item.
        /// </summary>
        public static void SetMetadataItemTableData(MetadataItem mi, string projectId, string datasetId, string tableId, bool isView, string dsId, string dsItemId)
        {
            // Table ids repeat in Id, in the metadata item properties and in the attached data
            // source item, so all three must stay in step.
            mi.Id = tableId;
            mi.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_PROJECT_ID, projectId);
            mi.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_DATASET_ID, datasetId);
            mi.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_TABLE_ID, tableId);
            mi.ItemType = isView ? BigQueryProviderModel.METADATA_ITEM_TYPE_VIEW : BigQueryProviderModel.METADATA_ITEM_TYPE_TABLE;
            // Views and tables get separate SQL groups so they list apart.
            mi.GroupId = isView ? SqlBaseMetadataModel.ViewsGroupId : SqlBaseMetadataModel.TablesGroupId;
            mi.HasData = true;

            // The fallback runs before the data source item is built so its Title gets the final
            // name.
            if (CPStringUtility.IsNullOrEmpty(mi.DisplayName))
            {
                mi.DisplayName = tableId;
            }

            // A new item each call; any DataSourceItem already on mi is replaced.
            DataSourceItem dataSourceItem = new DataSourceItem();
            // The item id comes from the caller, unlike the data.world version, which reuses the
            // table id.
            dataSourceItem.Id = dsItemId;
            dataSourceItem.HasAsset = false;
            dataSourceItem.HasTabularData = true;
            dataSourceItem.Title = mi.DisplayName;
            dataSourceItem.DataSourceId = dsId;
            dataSourceItem.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_PROJECT_ID, projectId);
            dataSourceItem.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_DATASET_ID, datasetId);
            dataSourceItem.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_TABLE_ID, tableId);

            mi.DataSourceItem = dataSourceItem;
        }

        /// <summary>
        /// Reveals whether a datasource has a recorded datasetId.
        /// </summary>
        /// <param name="ds"></param>
        /// <returns></returns>
        public static bool HasDatasetId(BaseDataSource ds) {
            // True for a stored null value too, since only the key is checked.
            return ds.Properties.ContainsKey(BigQueryProviderModel.PROPERTY_KEY_DATASET_ID);
        }

        /// <summary>
        /// Creates the root metadata item for a data source.
        /// </summary>
        /// <param name="ds"></param>
        /// <returns></returns>
        public static MetadataItem MetadataItemRoot(BaseDataSource ds)
        {
            MetadataItem mi = new MetadataItem();
            mi.DataSource = ds;
            mi.DataSourceItem = null;
            mi.HasData = false;
            mi.HasResource = false;
            mi.IsContainer = true;
            // The root takes the data source id and description; the group, icon and type strings
            // match the data.world root.
            mi.Id = ds.Id;
            mi.DisplayName = ds.Description;
            mi.GroupId = "GROUP-DATASTORES";
            mi.IconId = "METADATA-ITEM-TYPE-DATASOURCE";
            mi.ItemType = "METADATA-ITEM-TYPE-DATASOURCE";
            return mi;
        }

        /// <summary>
        /// Gets the dataset id from the table metadata item.
        /// </summary>
        public static string TableMetadataItemDatasetId(MetadataItem mi) {
            return (string)mi.Properties.GetObjectValue(PROPERTY_KEY_DATASET_ID);
        }

        /// <summary>
        /// Stores project and dataset IDs in the data source.
        /// </summary>
        public static void SetDataSourceRootData(BaseDataSource toDS, string projectId, string datasetId) {
            // Null ids are stored as null, leaving the keys present, so HasDatasetId still returns
            // true.
            toDS.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_PROJECT_ID, projectId);
            toDS.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_DATASET_ID, datasetId);
        }

        /// <summary>
        /// Stores project, dataset and table IDs in the data source item.
        /// </summary>
        public static void SetDataSourceItemData(BaseDataSourceItem dsi, string projectId, string datasetId, string table) {
            dsi.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_PROJECT_ID, projectId);
            dsi.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_DATASET_ID, datasetId);
            dsi.Properties.SetObjectValue(BigQueryProviderModel.PROPERTY_KEY_TABLE_ID, table);
        }

        /// <summary>
        /// Gets a value indicating whether the BigQuery provider supports table blending.
        /// </summary>
        public static bool IsBlendingSupported { get { return false; } }
}
}
