/*
 * Data source selector triggers: widget, dashboard filter or data blending.
 */
namespace Infragistics {
	public enum DataSourceSelectorTriggerType {
		Widget,
		DashboardFilter,
		DataBlending
	}
}
