/*
 * Wraps a single visualization settings container that fills the whole area, and passes schema,
 * widget, settings and size changes on to it.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPEditorSettingsAreaView : RPEditorViewBase
    {
        RPEditorVisualizationSettingsContainerView _vizSettingsContainerView;

        public RPEditorSettingsAreaView(IDataClientFactory dataClientFactory,
            string contextId, CPList path, WidgetEditorDelegate editorDelegate, WidgetViewFeaturesDelegate featuresDelegate,
            ObjectBlock datasourceChanged) : base(dataClientFactory, contextId, editorDelegate, null, false)
        {
            _vizSettingsContainerView = new RPEditorVisualizationSettingsContainerView(dataClientFactory, ContextId, path, editorDelegate,
            featuresDelegate,
            datasourceChanged);
            AddSubview(_vizSettingsContainerView);
        }

        public override void SchemaUpdated(CPList schema)
        {
            base.SchemaUpdated(schema);
            _vizSettingsContainerView.SchemaUpdated(schema);
        }

        public override void SetWidget(WidgetWrapper widget)
        {
            // The container receives the widget before the base view records it.
            _vizSettingsContainerView.SetWidget(widget);
            base.SetWidget(widget);
        }

        public override void WidgetUpdated(bool hardReload)
        {
            base.WidgetUpdated(hardReload);
            _vizSettingsContainerView.WidgetUpdated(hardReload);
        }

        public void SettingsUpdatedByVisualization(VisualizationSettings settings)
        {
            _vizSettingsContainerView.SettingsUpdatedByVisualization(settings);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // The container takes the full bounds, with no padding.
            MeasureView(_vizSettingsContainerView, 0, 0, w, h);
        }
    }
}
