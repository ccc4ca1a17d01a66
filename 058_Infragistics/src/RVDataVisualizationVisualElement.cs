/*
 * Wraps a platform-native element. The base interface gets and sets up the native object, and the
 * derived interface adds the element to or removes it from a visualization's view.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public interface IRVDataVisualizationNativeElement
    {
        object GetNativeElement();
        void SetupNativeElement(object nativeElement);
    }

    public interface IRVDataVisualizationVisualElement : IRVDataVisualizationNativeElement
    {
        void AddElementToView(BaseVisualization visualization);
        void RemoveElementFromView(BaseVisualization visualization);
    }
}
