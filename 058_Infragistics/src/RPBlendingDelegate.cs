/*
 * Callbacks for data blending report updates to the dashboard, data sources and widget, and a
 * completed join. They also ask for the preview grid to be scrolled right.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public interface RPBlendingDelegate
    {
        void DashboardAndWidgetUpdated(IDashboardDocument dash, CPList dataSources, Widget widget);
        void JoinCompleted(IDashboardDocument dash, Widget widget);
        void ScrollPreviewGridToTheRight();
    }
}
