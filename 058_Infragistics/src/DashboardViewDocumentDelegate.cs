/*
 * Notifications about edits to a dashboard document: widgets and dashboard filters added, updated,
 * deleted or moved by index, the document replaced, its unsaved-changes flag toggled, or its title
 * changed.
 */
using System;using Infragistics;

using System.Linq;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics {
	public interface DashboardViewDocumentDelegate {
		// MARK: - Methods

		void WidgetUpdated(Widget widget);
		
		void WidgetDeleted(int index);
		
		void WidgetAdded(Widget widget, int index);
		
		void WidgetMoved(int from, int to);
		
		void DashboardFilterUpdated(GlobalFilter filter, int index);
		
		void DashboardFilterDeleted(GlobalFilter filter, int index);
		
		void DashboardFilterAdded(GlobalFilter filter, int index);
		
		void DashboardDocumentChanged(IDashboardDocument newDashboard);
		
		void DashboardDocumentHasChangesModified(bool hasChanges);
		
		void TitleUpdated(string newTitle);
	}
}
