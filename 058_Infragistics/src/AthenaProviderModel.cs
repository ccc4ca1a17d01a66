namespace Infragistics
{
    using System;
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Engine.Util;

    /// <summary>
    /// Provider model
    /// </summary>
    public class AthenaProviderModel
    {
        /// <summary>
        /// Value used as default data catalog
        /// </summary>
        public static readonly string DEFAULT_DATACATALOG = "AwsDataCatalog";

        /// <summary>
        /// Data source property name used to store AWS Data Catalog attribute
        /// </summary>
        public static readonly string DATASOURCE_DATACATALOG = EngineConstants.DatacatalogPropertyName;

        /// <summary>
        /// Database name key on the data source; Database returns null when unset, with no default
        /// unlike the data catalog.
        /// </summary>
        private static readonly string DATASOURCE_DATABASE = EngineConstants.DatabasePropertyName;

        /// <summary>
        /// Data source property name used to store Output Location attribute
        /// </summary>
        private static readonly String DATASOURCE_OUTPUT_LOCATION = EngineConstants.OutputLocationPropertyName;

        /// <summary>
        /// Region key on the data source; SetRegion stores whatever it is given, including null,
        /// with no blank check.
        /// </summary>
        private static readonly String DATASOURCE_REGION = EngineConstants.RegionPropertyName;

        /// <summary>
        /// Workgroup key; SetWorkGroup removes it for a blank value, so Workgroup then returns null
        /// rather than an empty string.
        /// </summary>
        private static readonly String DATASOURCE_WORKGROUP = EngineConstants.WorkgroupPropertyName;

        /// <summary>
        /// Data source item property name used to store Table attribute
        /// </summary>
        private static readonly string DATASOURCEITEM_TABLE = EngineConstants.TablePropertyName;

        /// <summary>
        /// Gets if the AWS provider supports table blending.
        /// </summary>
        /// <value>
        /// <c>true</c> if the AWS provides blending support; otherwise <c>false</c>.
        /// </value>
        public static bool IsBlendingSupported
        {
            // Constant answer for every Athena data source; no property of the data source is
            // consulted.
            get { return true; }
        }

        /// <summary>
        /// Gets data catalog property from a data source. DEFAULT_DATACATALOG value will be returned if AWS Data Catalog property is not specified
        /// </summary>
        /// <param name="dataSource">Dash data source</param>
        /// <returns>the value of AWS Data Catalog property or DEFAULT_DATACATALOG value if is not specified</returns>
        public static string DataCatalog(BaseDataSource dataSource)
        {
            // The cast throws InvalidCastException if something other than a string was stored
            // under this key.
            String dc = (String) dataSource.Properties.GetObjectValue(DATASOURCE_DATACATALOG);

            // Only a missing or null value falls back to the default; an empty string is stored
            // and returned as is.
            if (dc == null) {
                return DEFAULT_DATACATALOG;
            }
            return dc;
        }

        /// <summary>
        /// Sets data catalog property from a data source.
        /// </summary>
        /// <param name="dataSource">Dash data source</param>
        /// <param name="dataCatalog">Data Catalog value</param>
        public static void SetDataCatalog(BaseDataSource dataSource, string dataCatalog)
        {
            // No blank check here, so an empty catalog is kept and DataCatalog will not substitute
            // the default for it.
            dataSource.Properties.SetObjectValue(DATASOURCE_DATACATALOG, dataCatalog);
        }

        /// <summary>
        /// Gets database from the data source property. 
        /// </summary>
        /// <param name="ds"></param>
        /// <returns>a string with the database value</returns>
        public static string Database(BaseDataSource ds)
        {
            // Null when the key is absent; callers must handle that, as no default is applied.
            return (String) ds.Properties.GetObjectValue(DATASOURCE_DATABASE);
        }

        /// <summary>
        /// Sets database as a data source props
        /// </summary>
        /// <param name="dataSource">AWS Athena data source</param>
        /// <param name="database">database name</param>
        public static void SetDataBase(BaseDataSource dataSource, string database)
        {
            dataSource.Properties.SetObjectValue(DATASOURCE_DATABASE, database);
        }


        /// <summary>
        /// Gets query results location (Output Location) property from a data source.
        /// </summary>
        /// <param name="ds">Dash data source</param>
        public static String OutputLocation(BaseDataSource ds)
        {
            return (String) ds.Properties.GetObjectValue(DATASOURCE_OUTPUT_LOCATION);
        }

        /// <summary>
        /// Sets query results location (Output Location) property from a data source.
        /// </summary>
        /// <param name="ds">Dash data source</param>
        /// <param name="outputLocation">Output Location value</param>
        public static void SetOutputLocation(BaseDataSource ds, String outputLocation)
        {
            // A blank location removes the key instead of storing an empty value, so
            // OutputLocation then reads null.
            if (CPStringUtility.IsBlank(outputLocation)) {
                ds.Properties.RemoveKey(DATASOURCE_OUTPUT_LOCATION);
            } else {
                ds.Properties.SetObjectValue(DATASOURCE_OUTPUT_LOCATION, outputLocation);
            }
        }

        /// <summary>
        /// Kept for compatibility; leaves the query results location (Output Location) property unchanged.
        /// </summary>
        /// <param name="ds">Dash data source</param>
        public static void RemoveOutputLocation(BaseDataSource ds)
        {
        }

        /// <summary>
        /// Sets all data source info from a new data source created in add/edit dialog.
        /// </summary>
        /// <param name="modelDataSource"></param>
        /// <param name="region"></param>
        /// <param name="dataCatalog"></param>
        /// <param name="database"></param>
        /// <param name="outputLocation"></param>
        public static void SetupDataSource(BaseDataSource modelDataSource, String region, String dataCatalog, String database, String outputLocation, string workgroup)
        {
            // Region and workgroup go through their setters, while catalog and database are
            // written directly, so empty catalog and database strings are stored rather than
            // removed.
            SetRegion(modelDataSource, region);
            modelDataSource.Properties.SetObjectValue(DATASOURCE_DATACATALOG, dataCatalog);
            modelDataSource.Properties.SetObjectValue(DATASOURCE_DATABASE, database);
            // Goes through the setter so a blank location clears any value left from an earlier
            // edit of the same data source.
            SetOutputLocation(modelDataSource, outputLocation);
            // A blank workgroup likewise removes a workgroup saved earlier on this data source.
            SetWorkGroup(modelDataSource, workgroup);
        }

        /// <summary>
        /// Gets table from data source item.
        /// </summary>
        /// <param name="modelDataSourceItem">Dash data source item</param>
        public static string Table(BaseDataSourceItem modelDataSourceItem)
        {
            // Reads the item, not the data source; null when the table key was never set.
            return (String) modelDataSourceItem.Properties.GetObjectValue(DATASOURCEITEM_TABLE);
        }

        /// <summary>
        /// Sets table into data source item.
        /// </summary>
        /// <param name="modelDataSourceItem">Dash data source item</param>
        /// <param name="table">table name</param>
        public static void SetupDataSourceItem(BaseDataSourceItem modelDataSourceItem, string table)
        {
            modelDataSourceItem.Properties.SetObjectValue(DATASOURCEITEM_TABLE, table);
        }

        /// <summary>
        /// Gets region from a data source.
        /// </summary>
        /// <param name="ds">Dash data source</param>
        /// <returns>the value of region</returns>
        public static string Region(BaseDataSource ds)
        {
            return (string) ds.Properties.GetObjectValue(DATASOURCE_REGION);
        }

        /// <summary>
        /// Set region as part of a dash data source props.
        /// </summary>
        /// <param name="modelDataSource">Dash data source</param>
        /// <param name="region">Region value (eg us-east-2)</param>
        public static void SetRegion(BaseDataSource modelDataSource, string region)
        {
            modelDataSource.Properties.SetObjectValue(DATASOURCE_REGION, region);
        }

        /// <summary>
        /// Gets workgroup from the data source property. 
        /// </summary>
        /// <param name="ds"></param>
        /// <returns>a string with the workgroup value</returns>
        public static string Workgroup(BaseDataSource ds)
        {
            return (string) ds.Properties.GetObjectValue(DATASOURCE_WORKGROUP);
        }

        /// <summary>
        /// Sets workgroup in the data source props
        /// </summary>
        /// <param name="modelDataSource">AWS Athena data source</param>
        /// <param name="workgroup">workGroup name</param>
        public static void SetWorkGroup(BaseDataSource modelDataSource, string workgroup)
        {
            // Blank input clears the key and returns early, so no empty workgroup is ever stored.
            if (CPStringUtility.IsBlank(workgroup))
            {
                modelDataSource.Properties.RemoveKey(DATASOURCE_WORKGROUP);
                return;
            }
            modelDataSource.Properties.SetObjectValue(DATASOURCE_WORKGROUP, workgroup);
        }

    }
}
