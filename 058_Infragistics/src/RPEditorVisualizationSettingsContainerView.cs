/*
 * Holds one settings view, placed in the content rectangle given to LayoutContent, and passes
 * widget, update and visualization settings calls on to it. Its Title is the fixed string
 * "Settings". The base view gets no features delegate; the inner settings view receives it
 * together with the path and the datasource-changed block.
 */
namespace Infragistics
{
    public class RPEditorVisualizationSettingsContainerView : RPEditorViewBase
    {
        RPEditorSettingsView _currentSettingsView;

        public RPEditorVisualizationSettingsContainerView(IDataClientFactory dataClientFactory,
            string contextId,
            CPList path,
            WidgetEditorDelegate editorDelegate,
            WidgetViewFeaturesDelegate featuresDelegate,
            ObjectBlock datasourceChanged) : base(dataClientFactory, contextId, editorDelegate, null, false)
        {
            _currentSettingsView = new RPEditorSettingsView(dataClientFactory, ContextId, path, editorDelegate, featuresDelegate, true, datasourceChanged);
            AddSubview(_currentSettingsView);
        }

        public override void SetWidget(WidgetWrapper widget)
        {
            // The inner view gets the widget before the base view records it.
            _currentSettingsView.SetWidget(widget);
            base.SetWidget(widget);
        }

        public override void WidgetUpdated(bool hardReload)
        {
            base.WidgetUpdated(hardReload);
            _currentSettingsView.WidgetUpdated(hardReload);
        }

        public void SettingsUpdatedByVisualization(Infragistics.ReportPlus.DashboardModel.VisualizationSettings settings)
        {
            _currentSettingsView.SettingsUpdatedByVisualization(settings);
        }

        public override string Title
        {
            get
            {
                return "Settings";
            }
        }

        public override void LayoutContent(double x, double y, double w, double h)
        {
            base.LayoutContent(x, y, w, h);
            // The settings view fills exactly the content rectangle the caller passes, not the
            // whole view bounds.
            MeasureView(_currentSettingsView, x, y, w, h);
        }
    }
}
