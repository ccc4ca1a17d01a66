/*
 * Declares callbacks a widget header uses to report actions, title clicks and title edits, and to
 * query state.
 */
namespace Infragistics
{
    public interface WidgetHeaderDelegate
    {
        void WidgetHeaderActionInvoked(string action, string argument);
        void WidgetHeaderTitleClicked(bool isDashboardTitle, int index);
        void WidgetTitleChanged(string newTitle, string newDescription);
        bool CanMaximizeVisualization();
        bool IsWidgetSelected();
        object GetToolbarTarget();
    }
}
