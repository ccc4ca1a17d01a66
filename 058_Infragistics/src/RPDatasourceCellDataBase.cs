/*
 * Holds the values a data source cell displays: main icon, title, subtitle and its icon, overflow
 * icon and click block, plus highlight and selection flags. Subclasses fill these in their
 * constructors with two helpers. SetDetailsForResourceItem picks a subtitle and icon from the
 * first matching key in the item's property bag, then lets the item's Subtitle or a metadata name
 * override the text. SetResourceSource replaces the subtitle icon, but only for cloud providers
 * and the web service provider. The context id is kept for registry lookups.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {
	/// <summary>
	/// Cell data to represent a datasource within datasource views.  
	/// </summary>
	public abstract class RPDatasourceCellDataBase {
        string _contextId;

        public RPDatasourceCellDataBase(string contextId) {
            _contextId = contextId;
        }

        public string ContextId {
            get { return _contextId; }
        }

        /// <summary>
        /// Keys are tested in a fixed order and only the first match counts, so an item with both a
        /// table and a procedure property shows the table.
        /// </summary>
        protected void SetDetailsForResourceItem(BaseDataSourceItem item, string nameFromMetadata) {
            if (item.Properties != null) {
                if (item.Properties.ContainsKey(EngineConstants.TablePropertyName)) {
                    SubTitleIcon = EMContentIcons.Icons().GetDataTableIcon();
                    SubTitleText = (string)item.Properties.GetObjectValue(EngineConstants.TablePropertyName);
                } else if (item.Properties.ContainsKey(EngineConstants.ProcedurePropertyName)) {
                    SubTitleIcon = EMContentIcons.Icons().GetDataScriptIcon();
                    SubTitleText = (string)item.Properties.GetObjectValue(EngineConstants.ProcedurePropertyName);
                } else if (item.Properties.ContainsKey(EngineConstants.FunctionPropertyName)) {
                    SubTitleIcon = EMContentIcons.Icons().GetDataScriptIcon();
                    SubTitleText = (string)item.Properties.GetObjectValue(EngineConstants.FunctionPropertyName);
                } else if (item.Properties.ContainsKey("Sheet")) {
                    SubTitleIcon = EMContentIcons.Icons().GetDataTableIcon();
                    SubTitleText = (string)item.Properties.GetObjectValue("Sheet");
                } else if (item.Properties.ContainsKey("NamedRange")) {
                    SubTitleIcon = EMContentIcons.Icons().GetDataRangeIcon();
                    SubTitleText = (string)item.Properties.GetObjectValue("NamedRange");
                } else if (item.Properties.ContainsKey(EngineConstants.EntityPropertyName)) {
                    // Entity names are compared case-sensitively, and an entity not listed here
                    // keeps whatever SubTitleIcon already held.
                    string entity = (string)item.Properties.GetObjectValue(EngineConstants.EntityPropertyName);
                    SubTitleText = entity;
                    if (entity.Equals("case")) {
                        SubTitleIcon = EMIcons.Icons().GetCrmCasesIcon();
                    } else if (entity.Equals("Lead")) {
                        SubTitleIcon = EMIcons.Icons().GetCrmLeadsIcon();
                    } else if (entity.Equals("Opportunity")) {
                        SubTitleIcon = EMIcons.Icons().GetCrmOpportunitiesIcon();
                    } else if (entity.Equals("Account")) {
                        SubTitleIcon = EMIcons.Icons().GetCrmAccountsIcon();
                    } else if (entity.Equals("Campaign")) {
                        SubTitleIcon = EMIcons.Icons().GetCrmCampaignsIcon();
                    } else if (entity.Equals("Contact")) {
                        SubTitleIcon = EMIcons.Icons().GetCrmContactsIcon();
                    } else if (entity.Equals("Task")) {
                        SubTitleIcon = EMIcons.Icons().GetCrmTasksIcon();
                    }
                } else if (item.Properties.ContainsKey(EngineConstants.IsReportPropertyName) && item.Properties.GetBoolValue(EngineConstants.IsReportPropertyName)) {
                    // Report in a CLoudReports datasource
                    SubTitleText = item.Title;
                    // Report items use the item's own title as subtitle text, with a report icon.
                    SubTitleIcon = EMIcons.Icons().GetReportIcon();
                } else if (item.Properties.ContainsKey("EntityType")) { // Dynamics 365
                    SubTitleText = (string)item.Properties.GetObjectValue("EntityType");
                    SubTitleIcon = EMContentIcons.Icons().GetDataTableIcon();
                } else if (item.Properties.ContainsKey("Cube")) { // Azure Analysis Services
                    SubTitleText = (string)item.Properties.GetObjectValue("Cube");
                    SubTitleIcon = EMIcons.Icons().GetCubeIcon();
                } else {
                    // When no key is recognised, the icon is cleared and the subtitle becomes
                    // empty rather than null.
                    SubTitleIcon = null;
                    SubTitleText = "";
                }
            } else {
                SubTitleIcon = null;
                // Without a property bag, the item's description is the fallback text, or an empty
                // string.
                SubTitleText = (item.Description != null) ? item.Description : "";
            }

            // Override the sub title if present.
            if (item.Subtitle != null) {
                // Example: an item with Subtitle "Q1" shows "Q1" even if a table name was found
                // above; with no Subtitle, a non-null nameFromMetadata wins, and otherwise the
                // text chosen above stays.
                SubTitleText = item.Subtitle;
            } else {
                if (nameFromMetadata != null) {
                    SubTitleText = nameFromMetadata;
                }
            }
        }

        /// <summary>
        /// A null key, or a provider that is neither a cloud provider nor the web service provider,
        /// leaves SubTitleIcon unchanged.
        /// </summary>
        protected void SetResourceSource(string sourceKey) {
            // Show the source with the icon if it came through an intermediate, 
            // it it's a file or web page or cloud report - these situations show a specific type which
            // may have an icon.
            if (null != sourceKey) {
                if (RPDatasourceHelper.GetCloudProviderType(ContextId, sourceKey) != CloudProviderType.None || sourceKey.Equals(ProviderKeys.WebServiceProviderKey)) {
                    DatasourceUIMetadata md = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(sourceKey);
                    SubTitleIcon = md.Icon;
                }
            }
        }

        /// <summary>
        /// Run when the overflow button is clicked; RPDatasourceCell shows its popup instead when
        /// this is null.
        /// </summary>
        public ExecutionBlock OverflowClickedBlock {
            get;
            set;
        }

        /// <summary>
        /// A null icon makes RPDatasourceCell hide the overflow button.
        /// </summary>
        public PathIcon OverflowIcon {
            get;
            set;
        }

        /// <summary>
        /// The icon for the datasource.
        /// </summary>
        public PathIcon Icon {
            get;
            set;
        }

        public string TitleText {
            get;
            set;
        }

        public string SubTitleText {
            get;
            set;
        }

        /// <summary>
        /// The icon for the data source that represents a resource appearing through 
        /// an underlying datasource - within CRM, this would be an internal provider icon.
        /// </summary>
        public PathIcon SubTitleIcon {
            get;
            set;
        }

        /// <summary>
        /// When false, RPDatasourceCell disables the row but keeps it at full opacity.
        /// </summary>
        public bool CanHighlight {
            get;
            set;
        }

        public bool IsSelected {
            get;
            set;
        }
    }
}
