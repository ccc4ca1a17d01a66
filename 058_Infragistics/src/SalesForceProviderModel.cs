/*
 * Static constants and helpers for Salesforce data source items, storing the report id and the
 * report flag in each item's property bag.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {
	public class SalesForceProviderModel {

		//Keeping these values for backward compatibility
		public static readonly string SalesForceEntityItemType = EngineConstants.EntityItemType;
		public static readonly string SalesForceAllEntityItemType = "TYPE-ALL-ENTITY";
		public static readonly string SalesForceReportItemType = "TYPE-REPORT-ENTITY";
		public static readonly string SalesForceEntitiesGroupId = EngineConstants.EntitiesGroupId;
		public static readonly string SalesForceAllEntitiesGroupId = "GROUP-ALL-ENTITIES";
		public static readonly string SalesForceAllReportsGroupId = "GROUP-ALL-REPORTS";


		/// <summary>
		/// Stores the id, boxed as an object, under the engine's report id key.
		/// </summary>
		public static void SetReportId(string reportId, BaseDataSourceItem dataSourceItem) {
			dataSourceItem.Properties.SetObjectValue(EngineConstants.ReportIdPropertyName, (object)reportId);
		}

		public static string GetReportId(BaseDataSourceItem dataSourceItem) {
			// Without the key, the item's own Id is returned; a key present with a null value
			// yields null.
			if(!dataSourceItem.Properties.ContainsKey(EngineConstants.ReportIdPropertyName)) {
				// THis is needed by the logic loading layouts
				return dataSourceItem.Id;
			}
			return (string)dataSourceItem.Properties.GetObjectValue(EngineConstants.ReportIdPropertyName);
		}

		public static bool IsReport(BaseDataSourceItem dataSourceItem) {
			// Checking the key first makes an item that lacks the flag count as not a report.
			return dataSourceItem.Properties.ContainsKey(EngineConstants.IsReportPropertyName) && dataSourceItem.Properties.GetBoolValue(EngineConstants.IsReportPropertyName);
		}
	}
}
