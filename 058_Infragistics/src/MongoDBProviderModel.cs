/*
 * Static accessors that read and write MongoDB connection settings in the property bags of a data
 * source and its items. The connection string, database name and anonymous authentication flag
 * live on the data source, while the collection and an optional custom query live on each item.
 * Database and collection reuse the engine's shared database and table keys, so engine code that
 * reads those keys sees the MongoDB values.
 */
using System; using Infragistics;


using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {
	
	public class MongoDBProviderModel : IProviderModel {
		
		public static readonly string ConnectionStringPropertyName = "ConnectionString";
		public static readonly string DatabasePropertyName = EngineConstants.DatabasePropertyName;
		public static readonly string CollectionPropertyName = EngineConstants.TablePropertyName;

		public string ProviderKey => ProviderKeys.MongoDBProviderKey;

		public string DataSourceSelectorSubtitle(BaseDataSource datasource) {
			// Always null, so this model gives no selector subtitle.
			return null;
		}

		public string DataSourceItemFriendlyName(BaseDataSourceItem dataSourceItem) {
			throw new NotImplementedException();
		}

		public static bool GetUseAnonymousAuthentication(BaseDataSource ds) {
			return ds.Properties.GetBoolValue(EngineConstants.UseAnonymousAuthentication);
		}
		
		public static void SetUseAnonymousAuthentication(BaseDataSource ds, bool useAnonymousAuthentication) {
			ds.Properties.SetBoolValue(EngineConstants.UseAnonymousAuthentication, useAnonymousAuthentication);
		}

 		public static String GetConnectionString(BaseDataSource ds) {
			return (string) ds.Properties.GetObjectValue(ConnectionStringPropertyName);
		}
		
		public static void SetConnectionString(BaseDataSource ds, String connectionString) {
			ds.Properties.SetObjectValue(ConnectionStringPropertyName, connectionString);
		}
		
		public static String GetDatabase(BaseDataSource ds) {
			return (string) ds.Properties.GetObjectValue(DatabasePropertyName);
		}

		public static void SetDatabase(BaseDataSource ds, String database) {
			ds.Properties.SetObjectValue(DatabasePropertyName, database);
		}
		
		public static String GetCollection(BaseDataSourceItem dsi) {
			// Read from the item, not the data source, under the engine's table key.
			return (string) dsi.Properties.GetObjectValue(CollectionPropertyName);
		}
		
		public static void SetCollection(BaseDataSourceItem dsi, String database) {
			dsi.Properties.SetObjectValue(CollectionPropertyName, database);
		}
		
		public static String GetCustomQuery(BaseDataSourceItem dsi) {
			// Uses the shared custom-query setting key rather than a MongoDB-specific one.
			return (string) dsi.Properties.GetObjectValue(SettingsConstants.RPCustomQuery);
		}
		
		public static void SetCustomQuery(BaseDataSourceItem dsi, String customQuery) {
			dsi.Properties.SetObjectValue(SettingsConstants.RPCustomQuery, customQuery);
		}
		
		/// <summary>
		/// Static and constant, so this provider always reports blending support.
		/// </summary>
		public static bool IsBlendingSupported => true;
	}
}
