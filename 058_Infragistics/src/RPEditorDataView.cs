/*
 * A "Data" titled editor view that adds nothing to its base. The constructor forwards the data
 * client factory, context id and editor delegate, and LayoutContent only calls the base layout.
 */
using TorraRix.WPF;
using Infragistics.ReportPlus.DashboardControls.TemplateEditor;

namespace Infragistics
{
    public class RPEditorDataView : RPEditorViewBase
    {
        public RPEditorDataView(IDataClientFactory dataClientFactory, string contextId, WidgetEditorDelegate editorDelegate) : base(dataClientFactory, contextId, editorDelegate)
        {
        }


        public override string Title => "Data";

        public override void LayoutContent(double x, double y, double w, double h)
        {
            base.LayoutContent(x, y, w, h);
        }
    }
}
