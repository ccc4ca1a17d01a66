/*
 * Declares the callbacks a host supplies to a dashboard view, plus two delegate types for applying
 * filters and for tooltips. Most members are yes-or-no queries the view can ask before it offers a
 * feature. Others report events back, such as editor lifecycle steps, data arrival or filter
 * changes. The widget editor is covered by four paired calls: opening and closing each return an
 * action, and the other two only notify. Linked dashboards, tile providers and dashboard selection
 * hand their results back through callback blocks rather than return values.
 */
using System;using Infragistics;

using System.Security;
using System.Windows.Media.Imaging;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Framework.Resources;
using Infragistics.ReportPlus.Derivatives;
using Infragistics.ReportPlus.Affordances;
using Reveal.Sdk;

namespace Infragistics {
	/// <summary>
	/// Receives the affected widgets, the filter snapshot from before the change and the list of
	/// replacement snapshots.
	/// </summary>
	[DontTranslate]
	public delegate void ApplyFiltersBlock(CPList widgets, FilterInfoSnapshot oldSnapshot, CPList newSnapshots);

	/// <summary>
	/// Gets the widget, the cell in question and the whole row it belongs to, and answers with a
	/// TooltipShowingResult.
	/// </summary>
	[DontTranslate]
	public delegate TooltipShowingResult CancelableTooltipShowingBlock(Widget widget, RVDataCell cell, RVDataCell[] row);

	/// <summary>
	/// Implemented by the host; DashboardViewDelegate extends it with saving, edit mode and field
	/// setup.
	/// </summary>
	public interface BaseDashboardViewDelegate {
		// MARK: - Properties
		String CategoryGroupingSeparator { get; }

		// MARK: - Methods
		void CloseDashboardView();
		
		bool CanDashboardViewEditDashboard();
		
		void ViewTriggeredExportImage(CPView view, BitmapSource image, String title, double width, double height);

		void ViewTriggeredExportDashboardData(CPView view, Infragistics.ReportPlus.DataLayer.RPExportDashboardObject dashboardData);
		
		bool ShowGlobalFilters();
		
		bool ShowChangeVisualization();
		
		bool ShowStatisticalFunctions();
		
		bool CanAddCalculatedFields();
		
		bool CanMaximizeVisualization();
		
		bool CanAddPostCalculatedFields();
		
		bool IsMinimizeEnabled();
		
		bool ShowExportImage();
		
		bool ShowExportToExcel();
		
		bool ShowExportToPowerPoint();
		
		bool ShowExportToPDF();
		
		bool IsInExportMode();
		
		bool ShowMenu();
		
		bool CanDashboardViewAddVisualization();
		
		bool CanSaveAs();
		
		void AddWidgetTriggered();
		
		void MaximizedWidgetChanged();
		
		bool ShowRefresh();
		
		bool ShowDashboardHeader();
		
		bool ShowChangeDataSource();
		
		bool ShowEditDataSource();
		
		bool CanAddDashboardFilter();
		
		bool CanAddDateFilter();
		
		bool ShowChangeTheme();

		bool ShowInteractions();

		bool ShowDataBlending();

		bool ShowMachineLearningModelsIntegration();

		bool CreatedFromFile();
		
		bool CanConfigureDataSource(String provider);
		
		/// <summary>
		/// Returns the action to take for an editor about to open; isNewWidget separates a new
		/// widget from an existing one.
		/// </summary>
		WidgetEditorOpeningAction WidgetEditorOpening(bool isNewWidget, Widget widget);
		
		void WidgetEditorOpened(bool isNewWidget, Widget widget);
		
		WidgetEditorClosingAction WidgetEditorClosing(bool isNewWidget, Widget widget);
		
		/// <summary>
		/// The saved flag tells whether the editor's changes were kept.
		/// </summary>
		void WidgetEditorClosed(bool isNewWidget, Widget widget, bool saved);
		
		void DashboardFiltersUpdated(CPList filters);
		
		bool HoverTooltipsEnabled();
		
		bool CrosshairsEnabled();
		
		bool CanCopyVisualization();
		
		bool CanDuplicateVisualization();
		
		bool CanDeleteVisualization();
		
		bool CanExportVisualizationToDocument();
		
		MapImageryType GetMapImageryType();
		
		string GetMapImageryProviderToken();
		
		string GetMapImageryUrl();
		
		bool CanConfigureTileProvider();
		
		bool IsTileProviderConfigured();
		
		void ConfigureTileProvider(CPViewBase view, CPPopupPosition popupPosition, ExecutionBlock callback);
		
		System.Windows.Media.Color GetColorForSeries(Widget widget, System.Windows.Media.Color defaultColor, String fieldName, String categoryName);
		
		String GetTileProviderConfigurationMessage();

		bool IsDashboardLinkingEditorEnabled();

		/// <summary>
		/// The result comes through the callback, and ReleaseLinkedDashboard takes the same id to
		/// let it go.
		/// </summary>
		void GetLinkedDashboard(string dashboardId, ObjectBlock callback);

		void ReleaseLinkedDashboard(string dashboardId);

		void ShowDashboardSelector(CPView cell, ObjectBlock callback);

		bool IsPreviewDataInEditorEnabled();
		
		bool CanCustomizeWidgetBackgroundColor();
		
		void DataReceived();
		
		WidgetErrorState WidgetDataRequesting(Widget widget);
		
		CPList GetCustomVisualizations();
		void UpdateCustomVisualizations(CPList jsonCustomVisualizations);
		void ExportVisualizationToDocument(Widget widget);
		bool CrossFilteringEnabled();
		bool ShowDescription();
	}
}
