using Obj = System.Collections.Generic.IReadOnlyDictionary<string, object>;

namespace Infragistics
{
    using System.Collections.Generic;
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DashboardModel.Api;
    using Infragistics.ReportPlus.DataLayer;
    using Infragistics.ReportPlus.DataLayer.Api;

    /// <summary>
    /// Data structure used to store what data source was used and formating data
    /// when the user chooses to 'Load Data' from the Metadata Browser View Controller
    /// </summary>
    public class SelectedDataSourceItemInfo
    {
        /// <summary>
        /// Everything needed to reproduce the data source again
        /// </summary>
        public BaseDataSource DataSource { get; set; }

        /// <summary>
        ///  This is the data source from which the data source was created.
        /// </summary>
        public BaseDataSource ResourceSource { get; set; }
      
        /// <summary>
        /// This is the item we want to cache data for from the DataSource (if it was picked from the Metadata Browser View Controller)
        /// </summary>
        public BaseDataSourceItem DataSourceItem { get; set; }
      
        /// <summary>
        /// This is the data spec we'll use to load the data for the DataSourceItem (if it was set from the Metadata Browser View Controller interface)
        /// </summary>
        public TabularDataSpec DataSpec { get; set; }

        /// <summary>
        /// This is the expiration amount (in minutes) when we should cache all 
        /// of the data obtained from the DataSource from the Metadata Browser View Controller
        /// </summary>
        public int Expiration { get; set; }

        /// <summary>
        /// This indicates whether the current user has to have the data source access granted or not.
        /// </summary>
        public bool AllowAccess { get; set; }

        /// <summary>
        /// Indicates if the current data source has pre-loaded data available right away or not
        /// </summary>
        public bool HasPreLoadSupport { get; set; }

        /// <summary>
        /// Indicates if the current widget should be updated with new data source (or data source = null)
        /// </summary>
        public bool UpdateWidget { get; set; }

        /// <summary>
        /// Indicates if the data source needs to be refreshed or not
        /// </summary>
        public bool RefreshData { get; set; }

        /// <summary>
        /// list of new fields to add after data set is loaded
        /// </summary>
        public List<Field> NewFields { get; set; }

        public string ProviderType { get; set; }

        public string CatalogItemMetadataId { get; set; }

        public SelectedDataSourceItemInfo()
        {
            // Expiration is in minutes, so 24*60 = 1440 minutes is one day. FromJson keeps this
            // default when the "exp" key is absent.
            Expiration = 24*60; // 1 day by default
        }
        
#pragma warning disable 1591
        /// <summary>
        /// Serizalize to json
        /// </summary>
        public Dictionary<string, object> ToJson()
        {
            // Only the data source, resource source, item, data spec, expiration and catalog
            // metadata id are written. AllowAccess, HasPreLoadSupport, UpdateWidget, RefreshData,
            // NewFields and ProviderType do not survive a round trip through ToJson and FromJson.
            var json = new Dictionary<string, object>();
            JsonUtility.SaveObject(json, "ds", DataSource);
            JsonUtility.SaveObject(json, "rds", ResourceSource);
            JsonUtility.SaveObject(json, "dsi", DataSourceItem);
            JsonUtility.SaveObject(json, "tds", DataSpec);
            JsonUtility.SaveInt(json, "exp", Expiration);
            JsonUtility.SaveObject(json, "imid", CatalogItemMetadataId);
            return json;
        }

        /// <summary>
        /// Deserialize from json
        /// </summary>
        public static SelectedDataSourceItemInfo FromJson(Obj json)
        {
            // Each key is optional. A missing key leaves that property at its constructor default:
            // null for the objects and 1440 for Expiration.
            var obj = new SelectedDataSourceItemInfo();

            if (JsonUtility.ContainsKey(json, "ds"))
            {
                obj.DataSource = BaseDataSource.FromJson((Obj)NativeDataLayerUtility.GetJsonObject(json["ds"]));
            }
            if (JsonUtility.ContainsKey(json, "rds"))
            {
                obj.ResourceSource = BaseDataSource.FromJson((Obj)NativeDataLayerUtility.GetJsonObject(json["rds"]));
            }
            if (JsonUtility.ContainsKey(json, "dsi"))
            {
                obj.DataSourceItem = BaseDataSourceItem.FromJson((Obj)NativeDataLayerUtility.GetJsonObject(json["dsi"]));
            }
            if (JsonUtility.ContainsKey(json, "tds"))
            {
                // The cast assumes that "tds" always holds a tabular spec. Any other DataSpec kind
                // throws InvalidCastException here.
                obj.DataSpec = (TabularDataSpec) ReportPlus.DashboardModel.DataSpec.FromJson((Obj)NativeDataLayerUtility.GetJsonObject(json["tds"]));
            }
            if (JsonUtility.ContainsKey(json, "exp"))
            {
                obj.Expiration = JsonUtility.LoadInt(json, "exp");
            }
            
            if (JsonUtility.ContainsKey(json, "imid"))
            {
                obj.CatalogItemMetadataId = JsonUtility.LoadString(json, "imid");
            }
            return obj;
        }
#pragma warning restore 1591
    }
}
