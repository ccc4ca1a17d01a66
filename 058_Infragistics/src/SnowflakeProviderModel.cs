/*
 * Static accessors for Snowflake connection settings kept in the property bag of a data source or
 * data source item: account, host, warehouse, role, database, schema and table. Getters cast the
 * stored object to string, setters overwrite the key, and the Remove methods delete it. Database
 * and Schema read the item first and fall back to the data source, so an item-level value
 * overrides the connection-level one. Account and host can also be read from a CPJSONObject, which
 * yields null when the key is missing.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
	public  class SnowflakeProviderModel
	{
		/// <summary>
		/// Account, warehouse and role use literal key names, while host, database and schema use
		/// the engine-wide property name constants.
		/// </summary>
		private static readonly string DATASOURCE_ACCOUNT = "Account";
		private static readonly string DATASOURCE_HOST = EngineConstants.HostPropertyName;
		private static readonly string DATASOURCE_WAREHOUSE = "Warehouse";
		private static readonly string DATASOURCE_DATABASE = EngineConstants.DatabasePropertyName;
		private static readonly string DATASOURCE_ROLE = "Role";

		// datasource properties
		public static string Account(BaseDataSource ds)
		{
			return (string)ds.Properties.GetObjectValue(DATASOURCE_ACCOUNT);
		}

		public static string AccountFromProperties(NativeTypedDictionary properties)
		{
			return (string)properties.GetObjectValue(DATASOURCE_ACCOUNT);
		}

		public static string AccountFromConnection(CPJSONObject properties)
		{
			// A missing key gives null; only a present key is resolved as a string.
			if (properties.ContainsKey(DATASOURCE_ACCOUNT))
			{
				return properties.ResolveStringForKey(DATASOURCE_ACCOUNT);
			}
			return null;
		}

		public static void SetAccount(BaseDataSource dataSource, string account)
		{
			dataSource.Properties.SetObjectValue(DATASOURCE_ACCOUNT, account);
		}

		public static void RemoveAccount(BaseDataSource dataSource)
		{
			dataSource.Properties.RemoveKey(DATASOURCE_ACCOUNT);
		}

		public static string Host(BaseDataSource ds)
		{
			return (string)ds.Properties.GetObjectValue(DATASOURCE_HOST);
		}

		public static string HostFromConnection(CPJSONObject properties)
		{
			if (properties.ContainsKey(DATASOURCE_HOST))
			{
				return properties.ResolveStringForKey(DATASOURCE_HOST);
			}
			return null;
		}

		public static void SetHost(BaseDataSource dataSource, string host)
		{
			dataSource.Properties.SetObjectValue(DATASOURCE_HOST, host);
		}

		public static void RemoveHost(BaseDataSource dataSource)
		{
			dataSource.Properties.RemoveKey(DATASOURCE_HOST);
		}

		public static string Warehouse(BaseDataSource dataSource)
		{
			return (string)dataSource.Properties.GetObjectValue(DATASOURCE_WAREHOUSE);
		}

		public static void SetWarehouse(BaseDataSource dataSource, string warehouse)
		{
			dataSource.Properties.SetObjectValue(DATASOURCE_WAREHOUSE, warehouse);
		}

		public static string Role(BaseDataSource dataSource)
		{
			return (string)dataSource.Properties.GetObjectValue(DATASOURCE_ROLE);
		}

		public static void SetRole(BaseDataSource dataSource, string role)
		{
			dataSource.Properties.SetObjectValue(DATASOURCE_ROLE, role);
		}

		public static void SetSchema(BaseDataSource dataSource, string schema)
		{
			dataSource.Properties.SetObjectValue(EngineConstants.SchemaPropertyName, schema);
		}

		public static string Database(BaseDataSource ds, BaseDataSourceItem dsi)
		{
			// Example: an item database of "" or "  " with a data source database of "SALES" gives
			// "SALES"; an item database of "HR" gives "HR" whatever the data source holds. With
			// both arguments null the result is null.
			var db = dsi == null ? null : (string)dsi.Properties.GetObjectValue(DATASOURCE_DATABASE);
			if (NativeStringUtility.IsNullOrWhiteSpace(db))
			{
				db = ds == null ? null : (string)ds.Properties.GetObjectValue(DATASOURCE_DATABASE);
			}
			return db;
		}

		public static string Schema(BaseDataSource ds, BaseDataSourceItem dsi)
		{
			// Same fallback as Database, applied to the schema key; a whitespace-only item schema
			// is treated as unset.
			var sc = dsi == null ? null : (string)dsi.Properties.GetObjectValue(EngineConstants.SchemaPropertyName);
			if (NativeStringUtility.IsNullOrWhiteSpace(sc))
			{
				sc = ds == null ? null : (string)ds.Properties.GetObjectValue(EngineConstants.SchemaPropertyName);
			}
			return sc;
		}

		public static void SetDatabase(BaseDataSource dataSource, string database)
		{
			dataSource.Properties.SetObjectValue(DATASOURCE_DATABASE, database);
		}

		public static void RemoveDatabase(BaseDataSource dataSource)
		{
			dataSource.Properties.RemoveKey(DATASOURCE_DATABASE);
		}

		public static string Table(BaseDataSourceItem dsi)
		{
			// Unlike Database and Schema, this has no null check and no fallback: the table is
			// read from the item only, so a null item throws.
			return (string)dsi.Properties.GetObjectValue(EngineConstants.TablePropertyName);
		}

		// provider capabilities

		public static bool BlendingSupported
		{
			// A fixed capability that does not depend on any data source.
			get
			{
				return true;
			}
		}
	}
}
