/*
 * Lets a filter editor reach its owner through two settable mode flags, the current widget,
 * dashboard and snapshot list, and snapshot edits. Update and add finish through a continuation
 * block, while remove and insert do not.
 */
using System; using Infragistics;namespace Infragistics {
	
	public interface FiltersInEditModeDelegate {

		bool IsInEditMode { get; set; }
		
		bool IsInsideEditor { get; set; }
		bool IsGlobalFilter();

		Infragistics.ReportPlus.DashboardModel.Widget GetCurrentWidget();

		IDashboardDocument GetCurrentDashboard();

		CPList GetSnapshotList();

		void RemoveSnapshot(FilterInfoSnapshot snapshot);

		void InsertSnapshot(int index, FilterInfoSnapshot snapshot);

		void UpdateSnapshot(FilterInfoSnapshot snapshot, ObjectBlock continuationBlock);

		void AddSnapshot(FilterInfoSnapshot snapshot, ObjectBlock continuationBlock);

		void UpdateGrid();

		bool IsDisplayingBoundOnlyGlobalFilters();
	}
}
