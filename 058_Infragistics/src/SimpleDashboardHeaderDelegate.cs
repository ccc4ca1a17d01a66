/*
 * Declares three header callbacks: an invoked action with an untyped parameter, a
 * title-and-description change, and a theme change.
 */
using Infragistics.Pages;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.RPUIKit.WPFExtensions;
using Infragistics.Utilities;

namespace Infragistics
{
    public interface SimpleDashboardHeaderDelegate
    {
        void HeaderActionInvoked(string action, object parameter);
        void HeaderTitleChanged(string title, string descriptionText);
        void HeaderThemeChanged(string newTheme);
    }
}
