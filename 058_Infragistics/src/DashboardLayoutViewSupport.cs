/*
 * Adds the dashboard's main date global filter, as a between-or-equal range with a localized
 * title, when a newly added widget can bind to it, and returns true only when the filter was
 * added.
 */
using Infragistics.ReportPlus.DashboardModel;
using System.Windows.Threading;
using System.Windows;
using Infragistics.Reveal.UI.DataViewFilter;


namespace Infragistics {
    class DashboardLayoutViewSupport {
        public static bool CreateDateFilterIfNeeded (IDashboardDocument dashboard, Widget newWidget) {
            // A dashboard keeps at most one main date filter, so an existing one ends the check
            // with false.
            if (DashboardDocumentUtils.GetGlobalFilter(dashboard, DateGlobalFilter.MainDateGlobalFilterId) != null) {
                return false;
            }
            if (newWidget.DataSpec.Bindings != null) {
                var date = new DateGlobalFilter ();
                date.Id = DateGlobalFilter.MainDateGlobalFilterId;
                date.RuleType = DashboardDateRuleType.BetweenOrEqual;
                date.Title = NativeEMLocalizeUtil.Localize (EMLocalizationKeys.DateFilter);
                Binding firstDateBinding = FiltersUtility.GetBinding (newWidget, date);
                Binding secondDateBinding = FiltersUtility.Utility ( dashboard.ContextId).GetSecondBinding (newWidget, date);
                // Both a first and a second date binding must resolve on the widget, otherwise the
                // new filter object is dropped without being added.
                if (firstDateBinding != null && secondDateBinding != null) {
                    DashboardDocumentUtils.AddGlobalFilter(dashboard, date);
                    return true;
                }
            }
            return false;
        }
    }
}
