/*
 * Describes one field a REST connector exposes: its display, filtering and projection names, data
 * type, dimension or measure role, aggregation settings and how its JSON column is read. Fields
 * are built either by the JSON constructor, which reads an apiProviderFields entry and defaults
 * most names from internalName, or by CreateWithColumnConfig, which builds one from a legacy
 * column config entry. IncludeInProjection is derived from ProjectionImplicit and Expression.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;
using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi {
	public class RestApiProviderField {

		public string ProviderLabel { get; set; }
		public string ProviderName { get; set; }
		public string InternalName { get; set; }
		public DashboardDataType Type { get; set; }
		public bool ProjectionImplicit { get; set; }
		public string Expression { get; set; }
		public string ProjectionParameterName { get; set; }
		public bool UseDefaultFilteringParameterName { get; set; }
        /// <summary>
        /// Set by RestApiConfiguration through CreateColumnConfig, and null when a dynamic
        /// configurator is named. The legacy path stores the column entry itself.
        /// </summary>
        public Dictionary<string, object> ColumnConfig { get; set; }
        public string ColumnConfigEntryName { get; set; } //column config entry name, optional if it's the same name as internalName
        public string JsonDynamicConfiguratorName { get; set; } //dynamic column config, optional
        public string JsonConfiguratorName { get; set; }
        /// <summary>
        /// Equals the JSON key that the constructor reads into DateAggregationType.
        /// </summary>
        public static readonly string PROPERTY_dateAggregationType = "dateAggregationType";
		public string FilteringName { get; set; }
		public string ProjectionName { get; set; }
        public bool Aggregatable { get; set; }
        public string AggregationExpression { get; set; }
        /// <summary>
        /// Names a factory in RestApiConfiguration's merged table; it is consulted only when
        /// AggregationExpression is null.
        /// </summary>
        public string AggregationExpressionBuilder { get; set; }
        public DashboardDateAggregationType DateAggregationType { get; set; }
        public Dictionary<string, object> CustomProps { get; set; }
        public string Category { get; set; }
        public string Description { get; set; }

        public RestApiProviderField() {
        }

        /// <summary>
        /// 'key' becomes InternalName and FilteringName, and 'columnName' becomes ProviderName,
        /// falling back to the key. For example, {key:'id'} sets all three to 'id'. The type is
        /// read as an int defaulting to Text. Projection names stay null, and
        /// UseDefaultFilteringParameterName stays false.
        /// </summary>
        public static RestApiProviderField CreateWithColumnConfig(Dictionary<string, object> columnConfig) {
			RestApiProviderField result = new RestApiProviderField();
			string columnName = JsonUtility.LoadString(columnConfig, "columnName");
			string key = JsonUtility.LoadString(columnConfig, "key");
			result.InternalName = key;
			result.ProviderName = columnName != null ? columnName : key;
			result.FilteringName = result.InternalName;
			result.ColumnConfig = columnConfig;
            result.Type = TabularDataSourceConfig.IntToDashboardDataType(JsonUtility.LoadInt(columnConfig, "type", (int) DashboardDataType.Text));
			result.ProviderLabel = JsonUtility.LoadString(columnConfig, "uniqueName");
            return result;
        }

		/// <summary>
		/// Names fall back in a chain: providerName to internalName, providerLabel to providerName,
		/// and projectionName and filteringName to internalName. For example, an entry with only
		/// internalName 'qty' sets all four to 'qty'.
		/// </summary>
		public RestApiProviderField(Dictionary<string, object> json) {
			this.InternalName = JsonUtility.LoadString(json, "internalName");
			this.ProviderName = JsonUtility.LoadString(json, "providerName", this.InternalName);
			this.ProviderLabel = JsonUtility.LoadString(json, "providerLabel", this.ProviderName);
			this.ProjectionParameterName = JsonUtility.LoadString(json, "projectionParameterName");
			this.ProjectionName = JsonUtility.LoadString(json, "projectionName", this.InternalName);
			this.Type = DashboardEnumDeserialization.ReadDataType(JsonUtility.LoadString(json, "type"));
			this.Category = JsonUtility.LoadString(json, "category");
			this.Description = JsonUtility.LoadString(json, "description");
			this.ProjectionImplicit = JsonUtility.LoadBool(json, "projectionImplicit");
			this.Expression = JsonUtility.LoadString(json, "expression");
            this.IsDimension = JsonUtility.LoadBool(json, "isDimension");
            this.IsMeasure = JsonUtility.LoadBool(json, "isMeasure");
            // isMeasure forces FloatingPoint over any 'type', so this must stay after Type is
            // read.
            if (this.IsMeasure) { this.Type = DashboardDataType.FloatingPoint; }
			this.DateAggregationType = DashboardEnumDeserialization.ReadDateAggregationType(JsonUtility.LoadString(json, "dateAggregationType"));
			// Defaults to true here, unlike the legacy path, which leaves it false.
			this.UseDefaultFilteringParameterName = JsonUtility.LoadBool(json, "useDefaultFilteringParameterName", true);
			this.FilteringName = JsonUtility.LoadString(json, "filteringName", this.InternalName);
			this.Level = JsonUtility.LoadString(json, "level");
            this.Aggregatable = JsonUtility.LoadBool(json, "aggregatable", false);
            this.AggregationExpression = JsonUtility.LoadString(json, "aggregationExpression");
            this.AggregationExpressionBuilder = JsonUtility.LoadString(json, "aggregationExpressionBuilder");
            this.ColumnConfigEntryName = JsonUtility.LoadString(json, "columnConfigEntryName");
            this.JsonConfiguratorName = JsonUtility.LoadString(json, "jsonConfiguratorName");
            this.JsonDynamicConfiguratorName = JsonUtility.LoadString(json, "jsonDynamicConfiguratorName");
            this.CustomProps = (Dictionary<string, object>)JsonUtility.LoadObject(json, "customProps");
		}

		/// <summary>
		/// True only when the field is neither implicitly projected nor computed; e.g. Expression
		/// 'a+b' excludes it.
		/// </summary>
		public bool IncludeInProjection {
			get {
				return !this.ProjectionImplicit && this.Expression == null;
			}
		}

		public bool IsDimension { get; set; }

		public bool IsMeasure { get; set; }

		public string Level { get; set; }
	}
}
