/*
 * Adds the calls tied to a full dashboard view to the base dashboard callbacks. These cover saving
 * or prompting about unsaved changes, entering and leaving edit mode, defaults for new
 * visualizations, and two hooks for initializing fields. DashboardWatermarkType names three
 * watermark states.
 */
using System;using Infragistics;


using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Framework.Resources;
using Infragistics.ReportPlus.Derivatives;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.Affordances;

namespace Infragistics {
	public enum DashboardWatermarkType {
		None,
		Trial,
		GracePeriod
	}
		
	public interface DashboardViewDelegate : BaseDashboardViewDelegate {
		// MARK: - Properties
		
		object Assets { get; }
		
		VisualizationType DefaultVisualization { get; }
		
		String DefaultCustomVisualization { get; }
		
		bool CanAddDataSources { get; }	


		// MARK: - Methods
		
		void DashboardViewSaveDashboard(DashboardView dashboardView, IDashboardDocument dashboard, bool saveAs);
		
		void PromptForUnsavedChanges(DashboardView dashboardView, IDashboardDocument dashboard);

		/// <summary>
		/// Same signature as DashboardHeaderDelegate.MenuOpening, so one public method in a class
		/// implementing both serves both.
		/// </summary>
		CPList MenuOpening(String contextId, Widget widget, CPList items, string itemLocation, bool isInEditMode);

		Widget FieldsInitializing(IDashboardDocument dashboard, Widget widget);

		void EnterEditMode();

		void ExitEditMode();
		
		void FieldsInitializing(List<Field> nativeFieldList, IDashboardDocument dashboard, BaseDataSourceItem dataSourceItem);
	} 
}
